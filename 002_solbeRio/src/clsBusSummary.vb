''' <summary>
''' Fills a valuation grid with a business-ratio summary for one security. setParameters may reset
''' the grid and blank two column headers, then calls setGrid once per row. Each section heading has
''' an empty value and uses rawColor; each ratio beneath it takes its value from a clsSecurity
''' getter and uses calcColor. Sections and ratios are written in the order the calls appear.
''' </summary>
Public Class clsBusSummary
    Inherits clsDummyModel


    Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' When clearGrid is True, the grid is reset through modvaluation.initializeGrid before any row
    ''' is written; when it is False, setGrid works on whatever the grid already holds.
    ''' </summary>
    Public Overrides Function setParameters(cSecurity As clsSecurity, grd As clsGrdData, clearGrid As Boolean) As Boolean

        'header row

        If clearGrid = True Then modvaluation.initializeGrid(cSecurity, grd, True)

        ' When boolCalcAll is False, the header text of columns 1 and 2 is set to empty; the other
        ' columns keep their headers.
        If boolCalcAll = False Then
            grd.dg.Columns(1).HeaderText = ""
            grd.dg.Columns(2).HeaderText = ""

        End If

        ' Heading rows pass an empty string as the value, so only the label carries content.
        setGrid("Business Ratios", "", grd, modvaluation.rawColor)

        setGrid("Fundamental Growth", cSecurity.getFundGrowth, grd, modvaluation.calcColor)
        setGrid("Return on Equity", cSecurity.getROE, grd, modvaluation.calcColor)
        setGrid("Retention Ratio", cSecurity.getRetentionRatio, grd, modvaluation.calcColor)

        setGrid("Analyzing ROE", "", grd, modvaluation.rawColor)
        setGrid("Profit Margin", cSecurity.getProfitMargin, grd, modvaluation.calcColor)
        setGrid("Asset Turnover", cSecurity.getAssetTurnover, grd, modvaluation.calcColor)
        setGrid("Financial Leverage", cSecurity.getFinLev, grd, modvaluation.calcColor)

        setGrid("Analyzing Profitability", "", grd, modvaluation.rawColor)
        setGrid("Gross Profit Margin", cSecurity.getGrossProfitMargin, grd, modvaluation.calcColor)
        setGrid("Operating Profit Margin", cSecurity.getOperatingProfitMargin, grd, modvaluation.calcColor)

        setGrid("Analyzing Asset Turnover", "", grd, modvaluation.rawColor)
        ' This is the only label that names a unit, days.
        setGrid("Cash Conversion Cycle (Days)", cSecurity.getCashConversion, grd, modvaluation.calcColor)
        setGrid("Current Ratio", cSecurity.getCurrentRatio, grd, modvaluation.calcColor)

        setGrid("Analyzing Financial Leverage", "", grd, modvaluation.rawColor)
        setGrid("Debt Equity Ratio", cSecurity.getDebtEquityRatio, grd, modvaluation.calcColor)
        setGrid("Interest Burden", cSecurity.getInterestBurden, grd, modvaluation.calcColor)

        setGrid("Activity Analysis", "", grd, modvaluation.rawColor)
        setGrid("Degree of Financial Leverage", cSecurity.getDegFinLev, grd, modvaluation.calcColor)
        setGrid("Degree of Operating Leverage", cSecurity.getDegOperLev, grd, modvaluation.calcColor)
        setGrid("Degree of Total Leverage", cSecurity.getDegTotalLev, grd, modvaluation.calcColor)


    End Function
End Class
