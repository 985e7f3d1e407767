''' <summary>
''' Computes a discount rate as the risk free rate plus beta times the equity premium. setParameters
''' writes the three inputs into the grid, rebuilding it first through initializeGrid when asked,
''' and calculate1 reads the same three values from the security and writes the result row.
''' </summary>
Public Class clsCAPM
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Risk Free Rate", cSecurity.getValue("Risk Free Rate"), grd, inputColor)
        Call setGrid("Beta", cSecurity.getValue("Beta"), grd, inputColor)
        Call setGrid("Equity Premium", cSecurity.getValue("Equity Premium"), grd, inputColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim CAPMRate As Single

        'capm model pricing, which directly balances known market variables
        CAPMRate = cSecurity.getValue("Risk Free Rate") + _
                   cSecurity.getValue("Beta") * cSecurity.getValue("Equity Premium")

        ' For example a risk free rate of 0.03, a beta of 1.2 and a premium of 0.05 give 0.03 +
        ' 1.2 × 0.05 = 0.09.
        Call setGrid("CAPM Discount Rate", CAPMRate, grd, calcColor)
    End Sub
End Class
