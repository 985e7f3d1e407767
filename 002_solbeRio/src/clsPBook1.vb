''' <summary>
''' Five-factor breakdown in which ROE equals tax burden × interest burden × operating margin ×
''' asset turnover × financial leverage.
''' </summary>
Public Class clsPBook1
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)
        Call setGrid("Price/Book", "", grd, calcColor)

        'extract parameters for calculation
        Call setGrid("Net Income (CO)", cSecurity.getValue("Net Income (CO)"), grd, inputColor)
        ' EBT and EBIT are read from the security but shown in the calculated colour.
        Call setGrid("EBT", cSecurity.getValue("EBT"), grd, calcColor)
        Call setGrid("Tax Burden=NI(CO)/EBT", "", grd, calcColor)
        Call setGrid("EBIT", cSecurity.getValue("EBIT"), grd, calcColor)
        Call setGrid("Interest Burden=EBT/EBIT", "", grd, calcColor)
        Call setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        Call setGrid("Operating Margin=EBIT/Sales", "", grd, calcColor)
        Call setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        Call setGrid("Asset Turnover=Sales/TA", "", grd, calcColor)
        Call setGrid("ROA (CO)", "", grd, calcColor)
        Call setGrid("Shareholders Equity", cSecurity.getValue("Shareholders Equity"), grd, inputColor)
        Call setGrid("Financial Leverage=TA/Equity", "", grd, calcColor)
        Call setGrid("ROE (CO)", "", grd, calcColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim price As Single, equity As Single, NIcom As Single
        Dim EBT As Single, EBIT As Single
        Dim sales As Single, TA As Single, equity2 As Single

        ' extract the parameters needed for the calculations 
        price = cSecurity.getValue("Market Price")
        equity = cSecurity.getValue("Book Value of Equity")
        NIcom = cSecurity.getValue("Net Income (CO)")
        EBT = cSecurity.getValue("EBT")
        EBIT = cSecurity.getValue("EBIT")
        sales = cSecurity.getValue("Sales")
        ' For example, NI 60, EBT 80, EBIT 100, sales 1000, assets 800 and equity 400 give 0.75 ×
        ' 0.8 × 0.1 × 1.25 × 2 = 0.15 = 60 / 400, and ROA (CO) = 60 / 800 = 0.075.
        TA = cSecurity.getValue("Total Assets")
        ' Leverage and ROE use Shareholders Equity, while Price/Book uses Book Value of Equity.
        equity2 = cSecurity.getValue("Shareholders Equity")

        ' calculate the factors of the P/B ------>
        ' (0) m0 = price/book
        Call setGridRatio("Price/Book", price, equity, grd, calcColor, 1)

        ' (1) m1 = (net income from cont operations/EBT): Tax Burden ratio
        Call setGridRatio("Tax Burden=NI(CO)/EBT", NIcom, EBT, grd, calcColor, 1)

        ' (2) m2 = (EBT/EBIT): Interest burden - relates NI to pretax profit
        ' non operating items: affect the pretax profits but not EBIT
        Call setGridRatio("Interest Burden=EBT/EBIT", EBT, EBIT, grd, calcColor, 1)

        ' (3) m3 = (EBIT/Sales): Operating margin - AKA operating profitability
        Call setGridRatio("Operating Margin=EBIT/Sales", EBIT, sales, grd, calcColor, 1)

        ' (4) m4 = (Sales/$ Assets) ----> ATO (total asset turnover)
        Call setGridRatio("Asset Turnover=Sales/TA", sales, TA, grd, calcColor, 1)

        ' (5) m5 - $ Assets/Equity: Financial Leverage Ratio
        Call setGridRatio("Financial Leverage=TA/Equity", TA, equity2, grd, calcColor, 1)

        ' (6) return on assets - ROA
        Call setGridRatio("ROA (CO)", NIcom, TA, grd, calcColor, 1)

        ' (7) return on equity - ROE
        Call setGridRatio("ROE (CO)", NIcom, equity2, grd, calcColor, 1)

    End Sub
End Class
