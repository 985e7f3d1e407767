''' <summary>
''' Shows three cash-based price multiples for one security. setParameters lists cash-flow inputs
''' with empty ratio rows, and calculate1 divides the security's market price by operating cash
''' flow, EBITDA and free cash flow through setGridRatio.
''' </summary>
Public Class clsPCash
    Inherits clsDummyModel
#Region "PUBLIC INTERFACE functions"

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then
            Call initializeGrid(cSecurity, grd, True)
        End If
        Call setGrid("Cash Flow from Operations", cSecurity.getValue("Cash Flow from Operations"), grd, inputColor)

        Call setGrid("Price/Operating Cash Flow", "", grd, calcColor)

        Call setGrid("EBITDA", cSecurity.getValue("EBITDA"), grd, inputColor)
        Call setGrid("Price/EBITDA", "", grd, calcColor)


        Call setGrid("Other Comprehensive Income", cSecurity.getValue("Other Comprehensive Income"), grd, inputColor)
        Call setGrid("Free Cash Flow", cSecurity.getValue("Free Cash Flow"), grd, inputColor)
        Call setGrid("Price/FCF", "", grd, calcColor)

        Call setGrid("Capital Expenditures", cSecurity.getValue("Capital Expenditures"), grd, inputColor)

    End Function
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim mktPrice, cfo, ebitda, fcf As Single
        mktPrice = cSecurity.getValue("Market Price")

        cfo = cSecurity.getValue("Cash Flow from Operations")
        ebitda = cSecurity.getValue("EBITDA")
        fcf = cSecurity.getValue("Free Cash Flow")

        ' The market price is read only from the security, and each ratio passes it first as the
        ' numerator.
        Call setGridRatio("Price/Operating Cash Flow", mktPrice, cfo, grd, calcColor, 1)
        Call setGridRatio("Price/EBITDA", mktPrice, ebitda, grd, calcColor, 1)
        Call setGridRatio("Price/FCF", mktPrice, fcf, grd, calcColor, 1)


    End Sub
#End Region

End Class
