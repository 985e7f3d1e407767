''' <summary>
''' Values a security with a one-stage residual income formula, (CEPS1 - g × BV) / (ke - g), and
''' backs out the implied return as (CEPS1 - g × BV) / price + g. setParameters loads book value,
''' next-period income and growth and echoes them to the grid. calculate1 reloads them together with
''' the discount rate and price and writes the value and the return. showDetails recomputes the same
''' figures from the security, taking growth from getImputedValue rather than getValue, and lays
''' them out in a label/value grid.
''' </summary>
Public Class clsREOneStageModel
    Inherits clsDummyModel

    Private myRE_BV As Single
    Private myRE_CEPS1 As Single
    Private myRE_G As Single
    Private myRE_Ke As Single

    Private xPrice As Single
    Private myEr As Single


    Public Overrides Function needsRate1() As Boolean
        Return True
    End Function
    Public Overrides Function needsRate2() As Boolean
        Return False
    End Function
    Public Overrides Function hasDetails() As Boolean
        Return True
    End Function


    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, _
                                            ByVal grd As clsGrdData, _
                                            ByVal clearGrid As Boolean) As Boolean

        If (clearGrid) Then Call initializeGrid(cSecurity, grd, True)

        myRE_BV = cSecurity.getValue("Book Value of Equity")
        myRE_CEPS1 = cSecurity.getValue("Comprehensive Income 1")
        myRE_G = cSecurity.getValue("Growth Rate")

        Call setGrid("Book Value of Equity", _
                     cSecurity.getValue("Book Value of Equity"), _
                     grd, inputColor)
        Call setGrid("Comprehensive Income 1", _
                     cSecurity.getValue("Comprehensive Income 1"), _
                     grd, inputColor)
        Call setGrid("Growth Rate", _
                     cSecurity.getValue("Growth Rate"), _
                     grd, inputColor)
    End Function
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, _
                                  ByVal grd As clsGrdData)


        myRE_Ke = cSecurity.getImputedValue("Discount Rate")

        myRE_BV = cSecurity.getValue("Book Value of Equity")
        myRE_CEPS1 = cSecurity.getValue("Comprehensive Income 1")
        myRE_G = cSecurity.getValue("Growth Rate")
        xPrice = cSecurity.getValue("Market Price")


        Dim reBV As Single
        ' With CEPS1 = 3, g = 0.04 and BV = 25, the numerator is 2; with ke = 0.09 the value is 2
        ' / 0.05 = 40.
        reBV = myRE_CEPS1 - myRE_G * myRE_BV
        reBV = reBV / (myRE_Ke - myRE_G)

        Call setGrid("Calculated Value", reBV, grd, calcColor)

        reBV = (myRE_CEPS1 - myRE_G * myRE_BV)
        ' At a price of 40 the same numbers give 2 / 40 + 0.04 = 0.09, recovering ke. Only a NaN
        ' result, such as 0/0, is shown as N/A.
        myEr = reBV / xPrice + myRE_G
        If (Not Single.IsNaN(myEr)) Then
            Call setGrid("Expected Return", _
                         FormatNumber(myEr, 4), _
                         grd, calcColor)
        Else
            Call setGrid("Expected Return", _
                         "N/A", _
                         grd, calcColor)
        End If


    End Sub

    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, _
                                         ByVal frm As frmSupport, _
                                         ByVal strLabel As String)

        Dim d1 As Single
        Dim ke As Single

        Dim bv As Single
        Dim CEPS1 As Single
        Dim g As Single

        ' Ten rows by three columns; only columns 0 and 1 are filled, and row 0 holds a title that
        ' the copy loop starting at 1 does not transfer.
        Dim varArray(9, 2) As String

        xPrice = cSecurity.getValue("Market Price")
        frm.Text = strLabel

        g = cSecurity.getImputedValue("Growth Rate")
        ke = cSecurity.getImputedValue("Discount Rate")
        bv = cSecurity.getValue("Book Value of Equity")
        CEPS1 = cSecurity.getValue("Comprehensive Income 1")


        ' This "dividend" is the same residual numerator used in calculate1, not a dividend input.
        d1 = CEPS1 - g * bv

        varArray(0, 0) = "1 Stage Residual Income Model"
        varArray(1, 0) = "Book Value of Equity"
        varArray(2, 0) = "Comprehensive Income 1"
        varArray(3, 0) = "Perpetual Growth Rate (g)"
        varArray(4, 0) = "Discount Rate (ke)"
        varArray(5, 0) = "One period ahead dividend d1"
        varArray(6, 0) = "ke - g"
        varArray(7, 0) = "Intrinsic Value = d1/(ke-g)"
        varArray(8, 0) = "Stock Price"
        varArray(9, 0) = "Implied Expected Return"

        varArray(1, 1) = FormatNumber(bv, 4)
        varArray(2, 1) = FormatNumber(CEPS1, 4)
        varArray(3, 1) = FormatNumber(g, 4)
        varArray(4, 1) = FormatNumber(ke, 4)
        varArray(5, 1) = FormatNumber(d1, 4)
        varArray(6, 1) = FormatNumber(ke - g, 4)
        varArray(7, 1) = FormatNumber(d1 / (ke - g), 4)
        varArray(8, 1) = FormatNumber(cSecurity.getValue("Market Price"), 4)

        Dim reBV As Single
        reBV = CEPS1 - g * bv
        myEr = reBV / xPrice + g
        If (Not Single.IsNaN(myEr)) Then
            varArray(9, 1) = FormatNumber(myEr, 4)
        Else
            varArray(9, 1) = "N/A"
        End If

        Dim i, j As Integer
        With frm.DataGrid1
            .Columns.Clear()
            .Columns.Add("0", cSecurity.secName)
            .Columns.Add("1", "")
            .Rows.Add(10)
        End With
        Call disableSorting(frm.DataGrid1)

        ' Copies rows 1 to 9 and both columns into the matching grid cells, leaving grid row 0
        ' empty.
        For j = 1 To 9
            For i = 0 To 1
                gridText(frm.DataGrid1, j, i) = varArray(j, i)
            Next i
        Next j

    End Sub

End Class
