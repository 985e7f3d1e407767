''' <summary>
''' Computes solvency and interest-coverage ratios for one security. setParameters shows the
''' balance-sheet inputs, black heading rows and empty ratio rows. calculate1 re-reads those inputs
''' from the security and fills each ratio through setGridRatio, with the numerator passed before
''' the denominator.
''' </summary>
Public Class clsFinLevDebtRatio
    Inherits clsDummyModel

#Region "PUBLIC INTERFACE functions"
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then
            Call initializeGrid(cSecurity, grd, True)
        End If
        Call setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        Call setGrid("Shareholders Equity", cSecurity.getValue("Shareholders Equity"), grd, inputColor)
        Call setGrid("Total Debt", cSecurity.getValue("Total Debt"), grd, inputColor)
        Call setGrid("Long-term Debt", cSecurity.getValue("Long-term Debt"), grd, inputColor)

        Call setGrid("Solvency Ratios", "", grd, Color.Black)

        Call setGrid("Debt to Assets Ratio", "", grd, calcColor)
        Call setGrid("Debt to Capital Ratio", "", grd, calcColor)
        Call setGrid("Debt to Equity Ratio", "", grd, calcColor)
        Call setGrid("Financial Leverage", "", grd, calcColor)
        Call setGrid("Long Term Debt Ratio", "", grd, calcColor)
        Call setGrid("Coverage Ratio", "", grd, Color.Black)
        Call setGrid("EBIT", cSecurity.getValue("EBIT"), grd, calcColor)
        Call setGrid("Interest Expense", cSecurity.getValue("Interest Expense"), grd, inputColor)
        Call setGrid("Interest Coverage", "", grd, calcColor)

    End Function
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim ta, se, td, ltd, ebit, int_exp, lev As Single
        ta = cSecurity.getValue("Total Assets")
        se = cSecurity.getValue("Shareholders Equity")
        ' Financial leverage is assets over equity. For example, assets 1000 and equity 400 give
        ' 2.5.
        Call setGridRatio("Financial Leverage", ta, se, grd, calcColor, 1)
        td = cSecurity.getValue("Total Debt")
        ltd = cSecurity.getValue("Long-term Debt")
        int_exp = cSecurity.getValue("Interest Expense")

        Call setGridRatio("Debt to Assets Ratio", td, ta, grd, calcColor, 1)
        ' Capital here is debt plus equity. With debt 500 this gives 500 / 900 = 0.5556, against
        ' 0.5 for debt to assets and 1.25 for debt to equity.
        Call setGridRatio("Debt to Capital Ratio", td, td + se, grd, calcColor, 1)
        Call setGridRatio("Debt to Equity Ratio", td, se, grd, calcColor, 1)
        ' Long-term debt is measured against shareholders' equity, not against total assets or
        ' capital.
        Call setGridRatio("Long Term Debt Ratio", ltd, se, grd, calcColor, 1)

        ebit = cSecurity.getValue("EBIT")
        ' Interest coverage is EBIT over interest expense. For example, 150 / 50 gives 3.
        Call setGridRatio("Interest Coverage", ebit, int_exp, grd, calcColor, 1)


    End Sub

#End Region


End Class
