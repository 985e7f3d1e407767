''' <summary>
''' Price/book with the factors of return on equity: asset turnover, assets over equity, ROA and
''' ROE.
''' </summary>
Public Class clsPBook
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)
        Call setGrid("Price/Book", "", grd, calcColor)

        'extract parameters to be used in calculations
        Call setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        Call setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        Call setGrid("Asset Turnover=Sales/TA", "", grd, calcColor)
        Call setGrid("Net Profit Margin", cSecurity.getValue("Net Profit Margin"), grd, inputColor)
        Call setGrid("Return on Assets", "", grd, calcColor)
        Call setGrid("Shareholders Equity", cSecurity.getValue("Shareholders Equity"), grd, inputColor)
        Call setGrid("TA/Equity", "", grd, calcColor)
        Call setGrid("Return on Equity", "", grd, calcColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim equity As Single, price As Single, equity2 As Single
        Dim sales As Single

        ' extract the parameters needed for the calculations 
        price = cSecurity.getValue("Market Price")
        equity = cSecurity.getValue("Book Value of Equity")
        Call setGridRatio("Price/Book", price, equity, grd, calcColor, 1)

        '   calculate the factors of the P/B ------>
        ' (1) m1a = (Sales/$ Assets) ----> ATO (total asset turnover):
        ' Sales per dollar of assets.
        price = cSecurity.getValue("Total Assets")
        sales = cSecurity.getValue("Sales")
        ' From here price holds total assets, not market price. It is the divisor for turnover and
        ' the numerator for TA/Equity.
        Call setGridRatio("Asset Turnover=Sales/TA", sales, price, grd, calcColor, 1)

        ' (2) m2 = $ Assets/Equity: Financial Leverage Ratio
        equity2 = cSecurity.getValue("Shareholders Equity")
        ' Leverage uses Shareholders Equity, while Price/Book uses Book Value of Equity. ROA and
        ' ROE below come from clsSecurity getters, not from these grid ratios.
        Call setGridRatio("TA/Equity", price, equity2, grd, calcColor, 1)

        ' (3) return on assets - ROA
        Call setGrid("Return on Assets", cSecurity.getROA(), grd, calcColor)

        ' (4) return on equity - ROE
        Call setGrid("Return on Equity", cSecurity.getROE(), grd, calcColor)

    End Sub
End Class
