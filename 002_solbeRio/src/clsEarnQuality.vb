''' <summary>
''' Measures earnings quality for one security through accruals and price multiples, laid out in
''' three grid columns. setParameters writes the raw balance-sheet and cash-flow inputs and leaves
''' empty calculated rows. calculate1 re-reads those inputs from the security, derives net operating
''' assets and two accrual ratios, and fills the price ratios through setGridRatio. Both accrual
''' ratios share a single denominator, the average of this year's and last year's net operating
''' assets, which is computed in the first column and reused in the second.
''' </summary>
Public Class clsEarnQuality
    Inherits clsDummyModel
#Region "PUBLIC INTERFACE functions"
    ''' <summary>
    ''' When clearGrid is True the grid is reset first. Input rows take inputColor, and "" rows in
    ''' calcColor are filled later by calculate1. "Price Based Ratios" is written in black with no
    ''' value, as a column heading.
    ''' </summary>
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then
            Call initializeGrid(cSecurity, grd, True)
        End If
        'COLUMN 1
        Call setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        Call setGrid("Cash & Cash Equivalents", cSecurity.getValue("Cash & Cash Equivalents"), grd, inputColor)
        Call setGrid("Operating Assets", "", grd, calcColor)
        Call setGrid("Total Liabilities", cSecurity.getValue("Total Liabilities"), grd, inputColor)
        Call setGrid("Long-term Debt", cSecurity.getValue("Long-term Debt"), grd, inputColor)
        Call setGrid("Long-term Debt due within 1-year", cSecurity.getValue("Long-term Debt due within 1-year"), grd, inputColor)
        Call setGrid("Short-term borrowings", cSecurity.getValue("Short-term borrowings"), grd, inputColor)
        Call setGrid("Operating Liabilities", "", grd, calcColor)
        Call setGrid("Net Operating Assets", "", grd, calcColor)
        ' Last year's net operating assets is an input rather than a derived value, because
        ' balance-sheet accruals need a starting point to difference against.
        Call setGrid("Net Operating Assets (previous year)", cSecurity.getValue("Net Operating Assets (previous year)"), grd, inputColor)
        Call setGrid("Aggregate Accruals (Balance Sheet)", "", grd, calcColor)
        Call setGrid("Average Net Operating Assets", "", grd, calcColor)
        Call setGrid("Accrual Ratio (Balance Sheet)", "", grd, calcColor)

        'COLUMN 2
        Call setGrid("Net Income", cSecurity.getValue("Net Income"), grd, inputColor)
        Call setGrid("Net Cash provided by Operating Activities", cSecurity.getValue("Net Cash provided by Operating Activities"), grd, inputColor)
        Call setGrid("Net Cash used in Investing Activities", cSecurity.getValue("Net Cash used in Investing Activities"), grd, inputColor)
        Call setGrid("Aggregate Accruals (Cash Flow)", "", grd, calcColor)
        Call setGrid("Accrual Ratio (Cash Flow Statement)", "", grd, calcColor)
        Call setGrid("Percent Operating Accruals", "", grd, calcColor)

        'COLUMN 3
        Call setGrid("Price Based Ratios", "", grd, Color.Black)
        Call setGrid("Price to Earnings Ratio", "", grd, calcColor)
        Call setGrid("Price/Sales", "", grd, calcColor)
        Call setGrid("Price/Book", "", grd, calcColor)
        Call setGrid("Price/Operating Cash Flow", "", grd, calcColor)

    End Function
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim op_assets, op_liab, agg_bs, agg_cfs, aro_bs, aro_cfs, pct_op_accruals As Single
        Dim avg_net_op_assets, mktPrice, cfo, pe, ps, pb, np_per_share As Single
        Dim total_assets, cashEquiv, tot_liab, long_ltd, ltdw1yr, sbrws As Single
        Dim net_inc, cfOperating, cfi, noa, noa_1yr As Single
        Dim sales, equity As Single
        'COLUMN 1
        total_assets = cSecurity.getValue("Total Assets")
        cashEquiv = cSecurity.getValue("Cash & Cash Equivalents")
        ' Operating assets exclude cash. For example, total assets 1000 with cash 100 gives 900.
        op_assets = total_assets - cashEquiv
        Call setGrid("Operating Assets", op_assets, grd, calcColor)
        tot_liab = cSecurity.getValue("Total Liabilities")
        long_ltd = cSecurity.getValue("Long-term Debt")
        ltdw1yr = cSecurity.getValue("Long-term Debt due within 1-year")
        sbrws = cSecurity.getValue("Short-term borrowings")
        ' Operating liabilities exclude all interest-bearing debt lines. For example, liabilities
        ' 600 less debt of 200, 50 and 50 leaves 300, so net operating assets are 900 - 300 = 600.
        op_liab = tot_liab - long_ltd - ltdw1yr - sbrws
        Call setGrid("Operating Liabilities", op_liab, grd, calcColor)
        noa = op_assets - op_liab
        Call setGrid("Net Operating Assets", noa, grd, calcColor)
        noa_1yr = cSecurity.getValue("Net Operating Assets (previous year)")
        ' Balance-sheet accruals are the year's change in net operating assets. With a prior value
        ' of 500 this is 100, the average is 550, and the ratio is 100 / 550 = 0.1818.
        agg_bs = noa - noa_1yr
        Call setGrid("Aggregate Accruals (Balance Sheet)", agg_bs, grd, calcColor)
        avg_net_op_assets = 0.5 * (noa + noa_1yr)
        Call setGrid("Average Net Operating Assets", avg_net_op_assets, grd, calcColor)
        ' A zero average would make the division meaningless, so the row shows "N/A" instead.
        If avg_net_op_assets <> 0 Then
            aro_bs = agg_bs / avg_net_op_assets
            Call setGrid("Accrual Ratio (Balance Sheet)", aro_bs, grd, calcColor)
        Else
            Call setGrid("Accrual Ratio (Balance Sheet)", "N/A", grd, calcColor)
        End If

        'COLUMN 2
        net_inc = cSecurity.getValue("Net Income")
        cfOperating = cSecurity.getValue("Net Cash provided by Operating Activities")
        cfi = cSecurity.getValue("Net Cash used in Investing Activities")
        ' Cash used in investing is subtracted, so a negative investing figure adds back. For
        ' example, NI 80, CFO 120 and CFI -60 give 20, and 20 / 550 = 0.0364.
        agg_cfs = net_inc - cfOperating - cfi
        Call setGrid("Aggregate Accruals (Cash Flow)", agg_cfs, grd, calcColor)
        If avg_net_op_assets <> 0 Then
            aro_cfs = agg_cfs / avg_net_op_assets
            Call setGrid("Accrual Ratio (Cash Flow Statement)", aro_cfs, grd, calcColor)
        Else
            Call setGrid("Accrual Ratio (Cash Flow Statement)", "N/A", grd, calcColor)
        End If

        ' This value comes ready-made from the security rather than being derived here.
        Call setGrid("Percent Operating Accruals", cSecurity.getPctOperAccruals, grd, calcColor)

        'third column
        mktPrice = cSecurity.getValue("Market Price")
        cfo = cSecurity.getValue("Cash Flow from Operations")
        np_per_share = cSecurity.getValue("Earnings Per Share")
        sales = cSecurity.getValue("Sales")
        equity = cSecurity.getValue("Book Value of Equity")

        ' Each ratio is market price over the third argument. Earnings per share is on a per-share
        ' basis, while sales, book equity and operating cash flow are passed as stored.
        Call setGridRatio("Price to Earnings Ratio", mktPrice, np_per_share, grd, calcColor, 1)
        Call setGridRatio("Price/Operating Cash Flow", mktPrice, cfo, grd, calcColor, 1)
        Call setGridRatio("Price/Sales", mktPrice, sales, grd, calcColor, 1)
        Call setGridRatio("Price/Book", mktPrice, equity, grd, calcColor, 1)
        Call setGridRatio("Price/Operating Cash Flow", mktPrice, cfo, grd, calcColor, 1)

    End Sub
#End Region

End Class
