' Financial-ratio models, each a subclass of clsDummyModel with the same two overrides.
' setParameters first clears the grid through initializeGrid when clearGrid is set. It then writes
' the input figures, read from the security by name, and leaves results blank. calculate1 reads
' the figures from the security again, derives the ratios, and writes each one into the grid row
' with its label, including some labels that setParameters never laid out. Results come from
' getValue, not from the grid, so they reflect the security's values at the time of the call.
' Inputs are drawn in inputColor and results in calcColor, and secFieldItem is a separate holder
' of one field's values and flags.
Imports System.Windows.Forms
''' <summary>
''' Splits each cost line into variable and fixed parts to reach contribution margin and the degrees
''' of operating, financial and total leverage.
''' </summary>
Public Class clsTotalLev
    Inherits clsDummyModel

    ''' <summary>
    ''' Where a row label differs from the security field it shows, such as "Less COGS", the field's
    ''' name is passed as a fifth argument. Rows given "" are left for calculate1 to fill.
    ''' </summary>
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then initializeGrid(cSecurity, grd, True)
        setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        setGrid("Less COGS", cSecurity.getValue("Cost of Goods Sold"), grd, inputColor, "Cost of Goods Sold")
        setGrid("Gross Margin", "", grd, calcColor)
        setGrid("Less SG&A", cSecurity.getValue("SG&A"), grd, inputColor, "SG&A")
        setGrid("Less Other", cSecurity.getValue("Other"), grd, inputColor, "Other")
        setGrid("Net Income Operations (EBIT)", "", grd, calcColor)
        setGrid("% Variable COGS", cSecurity.getValue("% Variable COGS"), grd, inputColor)
        setGrid("% Variable SG&A", cSecurity.getValue("% Variable SG&A"), grd, inputColor)
        setGrid("% Variable Other", cSecurity.getValue("% Variable Other"), grd, inputColor)
        setGrid("Less Variable COGS", "", grd, calcColor)
        setGrid("Less Variable SG&A", "", grd, calcColor)
        setGrid("Less Variable Other", "", grd, calcColor)
        setGrid("Contribution Margin", "", grd, calcColor)
        setGrid("Less Fixed COGS", "", grd, calcColor)
        setGrid("Less Fixed SG&A", "", grd, calcColor)
        setGrid("Less Fixed Other", "", grd, calcColor)
        setGrid("Operating Income (EBIT)", "", grd, calcColor)
        setGrid("Interest Expense", cSecurity.getValue("Interest Expense"), grd, inputColor)
    End Function

    ''' <summary>
    ''' Worked example: Sales 1000, COGS 600, SG&amp;A 200, Other 50, variable shares 0.5, 0.25 and
    ''' 0, interest 50. Gross margin is 400 and EBIT 150. Variable costs of 300, 50 and 0 give a
    ''' contribution margin of 650. Fixed costs of 300, 150 and 50 bring EBIT back to 150, and
    ''' income before taxes is 100. Operating leverage is 650/150 = 4.3333, financial leverage
    ''' 150/100 = 1.5, and total leverage 650/100 = 6.5.
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)

        Dim Sales As Single
        Dim costOfSales As Single
        Dim SGA As Single
        Dim other As Single
        Dim EBIT As Single
        Dim variableCOGS As Single
        Dim variableSGA As Single
        Dim variableOther As Single
        Dim contributionMargin As Single
        Dim fixedCOGS As Single
        Dim fixedSGA As Single
        Dim fixedOther As Single
        Dim interestExpense As Single
        Dim operatingLeverage As Single

        ' Each figure is read from the security rather than from the grid, so edits reach this
        ' method only through the security's values.
        Sales = cSecurity.getValue("Sales")
        costOfSales = cSecurity.getValue("Cost of Goods Sold")

        ' Gross Margin
        setGrid("Gross Margin", FormatNumber(Sales - costOfSales, 4), grd, calcColor)

        SGA = cSecurity.getValue("SG&A")
        other = cSecurity.getValue("Other")

        ' Net Income Operations
        EBIT = Sales - costOfSales - SGA - other
        setGrid("Net Income Operations (EBIT)", FormatNumber(EBIT, 4), grd, calcColor)

        ' Variable costs
        variableCOGS = costOfSales * cSecurity.getValue("% Variable COGS")
        variableSGA = SGA * cSecurity.getValue("% Variable SG&A")
        variableOther = other * cSecurity.getValue("% Variable Other")
        setGrid("Less Variable COGS", variableCOGS, grd, calcColor)
        setGrid("Less Variable SG&A", variableSGA, grd, calcColor)
        setGrid("Less Variable Other", variableOther, grd, calcColor)

        ' Contribution Margin
        contributionMargin = Sales - variableCOGS - variableSGA - variableOther
        setGrid("Contribution Margin", FormatNumber(contributionMargin, 4), grd, calcColor)

        ' Fixed costs
        fixedCOGS = costOfSales - variableCOGS
        fixedSGA = SGA - variableSGA
        fixedOther = other - variableOther
        setGrid("Less Fixed COGS", fixedCOGS, grd, calcColor)
        setGrid("Less Fixed SG&A", fixedSGA, grd, calcColor)
        setGrid("Less Fixed Other", fixedOther, grd, calcColor)

        ' Operating Income
        EBIT = contributionMargin - fixedCOGS - fixedSGA - fixedOther
        setGrid("Operating Income (EBIT)", FormatNumber(EBIT, 4), grd, calcColor)

        ' Net Income Before Taxes
        interestExpense = cSecurity.getValue("Interest Expense")
        setGrid("Net Income Before Taxes = EBIT-Interest Expense", FormatNumber(EBIT - interestExpense, 4), grd, calcColor)

        ' Degrees of Leverage
        operatingLeverage = contributionMargin / EBIT
        setGrid("Degree of Operating Leverage", FormatNumber(operatingLeverage, 4), grd, calcColor)
        setGrid("Degree of Financial Leverage", FormatNumber(EBIT / (EBIT - interestExpense), 4), grd, calcColor)
        ' Total leverage equals operating times financial leverage because the EBIT terms cancel:
        ' (650/150) × (150/100) = 650/100.
        setGrid("Degree of Total Leverage", FormatNumber(contributionMargin / (EBIT - interestExpense), 4), grd, calcColor)
    End Sub

End Class

''' <summary>
''' Plain holder for one field of a security, with no behaviour of its own. Numbers start at 0,
''' strings at Nothing and the three flags at False until code elsewhere sets them.
''' </summary>
Public Class secFieldItem

    ' Large item data 
    Public currentPSValue As Single ' Current per-share value
    Public basePSValue As Single ' Base period value
    Public baseRawValue As Single
    Public defaultValue As Single
    Public imputedValue As Single  ' Imputed model value, set by setImputedValue
    Public isImputed As Single ' -1 (True) once an imputed value is set, 0 otherwise
    Public rawValue As Single ' For working with raw values
    Public defDenom As String ' Default denominator
    Public baseDefDenom As String
    Public scaleValue As String
    Public hasValue As Boolean = False
    Public hasRaw As Boolean = False
    Public needsRaw As Boolean = False
    Public itemType As Integer

End Class

''' <summary>
''' Turnover ratios, their day counts over a 365-day year, working capital and the cash conversion
''' cycle, which is days to sell inventory plus days to collect less days to pay.
''' </summary>
Public Class clsAssetTurnWorkCap
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then initializeGrid(cSecurity, grd, True)
        setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        setGrid("Total Asset Turnover", "", grd, calcColor)
        setGrid("Current Assets", cSecurity.getValue("Current Assets"), grd, inputColor)
        setGrid("Current Liabilities", cSecurity.getValue("Current Liabilities"), grd, inputColor)
        setGrid("Working Capital=CA-CL", "", grd, calcColor)
        setGrid("Working Capital Turnover=S/WC", "", grd, calcColor)
        setGrid("Cost of Goods Sold", cSecurity.getValue("Cost of Goods Sold"), grd, inputColor)
        setGrid("Inventory", cSecurity.getValue("Inventory"), grd, inputColor)
        setGrid("Cost of Goods Sold", cSecurity.getValue("Cost of Goods Sold"), grd, inputColor)
        setGrid("Inventory Turnover", "", grd, calcColor)
        setGrid("Receivables", cSecurity.getValue("Receivables"), grd, inputColor)
        setGrid("Receivables Turnover", "", grd, calcColor)
        setGrid("Payables", cSecurity.getValue("Payables"), grd, inputColor)
        setGrid("Payables Turnover", "", grd, calcColor)
    End Function
    ''' <summary>
    ''' Worked example: COGS 730, inventory 73, Sales 1460, receivables 146, payables 73. Each
    ''' turnover is 10 and each day count 36.5, so the cycle is 36.5 + 36.5 - 36.5 = 36.5 days.
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)

        Dim Sales As Single
        Dim costOfSales As Single
        Dim CA As Single
        Dim CL As Single
        Dim inventory As Single
        Dim receivables As Single
        Dim payables As Single
        Dim inventoryTurnover As Single
        Dim daysToSellInventory As Single
        Dim receivablesTurnover As Single
        Dim daysCollectionPeriod As Single
        Dim payablesTurnover As Single
        Dim daysPayablesOutstanding As Single


        Dim cashConversionCycle As Single

        ' Sales is read once and shared by the total asset, receivables and working capital
        ' turnovers.
        Sales = cSecurity.getValue("Sales")

        ' Total Asset Turnover

        setGridRatio("Total Asset Turnover", Sales, cSecurity.getValue("Total Assets"), grd, calcColor, 1)

        ' Inventory Turnover

        inventory = cSecurity.getValue("Inventory")
        ' COGS, not sales, is the numerator for both inventory and payables turnover.
        costOfSales = cSecurity.getValue("Cost of Goods Sold")
        setGridRatio("Inventory Turnover", costOfSales, inventory, grd, calcColor, 1)

        ' Only a nonzero inventory starts the cycle with its days. Otherwise the turnover handed
        ' to the days row is 0 and the cycle starts from 0.
        If (inventory <> 0) Then
            inventoryTurnover = costOfSales / inventory
            ' A 365-day year: a turnover of 10 gives 36.5 days.
            daysToSellInventory = 365 / inventoryTurnover
            cashConversionCycle = daysToSellInventory
        Else
            inventoryTurnover = 0
            daysToSellInventory = 0
            cashConversionCycle = 0
        End If
        ' Days to Sell Inventory 
        setGridRatio("Days to Sell Inventory", 365, inventoryTurnover, grd, calcColor, 1)

        ' Receivables Turnover

        receivables = cSecurity.getValue("Receivables")
        setGridRatio("Receivables Turnover", Sales, receivables, grd, calcColor, 1)

        ' Without receivables, the collection days add nothing to the cycle and the days row
        ' receives a turnover of 0.
        If (receivables <> 0) Then
            receivablesTurnover = Sales / receivables
            daysCollectionPeriod = 365 / receivablesTurnover
            cashConversionCycle = cashConversionCycle + daysCollectionPeriod
        Else
            receivablesTurnover = 0
        End If
        ' Days Collection Period 
        setGridRatio("Days to Collect Receivables", 365, receivablesTurnover, grd, calcColor, 1)

        ' Payables Turnover

        payables = cSecurity.getValue("Payables")
        setGridRatio("Payables Turnover", costOfSales, payables, grd, calcColor, 1)

        ' Payable days are subtracted, because paying suppliers later shortens the cycle. Without
        ' payables nothing is subtracted.
        If (payables <> 0) Then
            payablesTurnover = costOfSales / payables
            daysPayablesOutstanding = 365 / payablesTurnover
            cashConversionCycle = cashConversionCycle - daysPayablesOutstanding
        Else
            payablesTurnover = 0
        End If
        ' Days Payables Outstanding
        setGridRatio("Days to Pay Payables", 365, payablesTurnover, grd, calcColor, 1)

        ' Working Capital Turnover 

        CA = cSecurity.getValue("Current Assets")
        CL = cSecurity.getValue("Current Liabilities")
        ' Working capital can be zero or negative; it is written and used as the turnover
        ' denominator as it stands.
        setGrid("Working Capital=CA-CL", CA - CL, grd, calcColor)
        setGridRatio("Working Capital Turnover=S/WC", Sales, CA - CL, grd, calcColor, 1)


        ' Cash Conversion Cycle
        setGrid("Cash Conversion Cycle", cashConversionCycle, grd, calcColor)
    End Sub
End Class

''' <summary>
''' Liquidity ratios, each taken over current liabilities.
''' </summary>
Public Class clsAssetTurnLiq
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then initializeGrid(cSecurity, grd, True)
        setGrid("Cash & Cash Equivalents", cSecurity.getValue("Cash & Cash Equivalents"), grd, inputColor)
        setGrid("Current Assets", cSecurity.getValue("Current Assets"), grd, inputColor)
        setGrid("Current Liabilities", cSecurity.getValue("Current Liabilities"), grd, inputColor)
        setGrid("Inventory", cSecurity.getValue("Inventory"), grd, inputColor)
        setGrid("Receivables", cSecurity.getValue("Receivables"), grd, inputColor)
    End Function
    ''' <summary>
    ''' The three ratios differ only in the numerator: all current assets, cash plus receivables, or
    ''' cash alone. Example: cash 50, receivables 100, current assets 400 and liabilities 200 give
    ''' 2, 0.75 and 0.25.
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)

        Dim currentLiabilities As Single
        Dim cash As Single
        Dim receivables As Single
        Dim currentAssets As Single
        Dim inventory As Single

        currentLiabilities = cSecurity.getValue("Current Liabilities")
        cash = cSecurity.getValue("Cash & Cash Equivalents")
        receivables = cSecurity.getValue("Receivables")
        currentAssets = cSecurity.getValue("Current Assets")
        inventory = cSecurity.getValue("Inventory")

        ' Current Ratio
        setGridRatio("Current Ratio", currentAssets, currentLiabilities, grd, calcColor, 1)

        ' Quick Ratio
        setGridRatio("Quick Ratio", cash + receivables, currentLiabilities, grd, calcColor, 1)

        ' Cash Ratio
        setGridRatio("Cash Ratio", cash, currentLiabilities, grd, calcColor, 1)

    End Sub

End Class

''' <summary>
''' Gross and operating profit margins, both over sales.
''' </summary>
Public Class clsROEProfitRatio
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then initializeGrid(cSecurity, grd, True)
        setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        setGrid("Cost of Goods Sold", cSecurity.getValue("Cost of Goods Sold"), grd, inputColor)
        setGrid("SG&A", cSecurity.getValue("SG&A"), grd, inputColor)
        setGrid("Other", cSecurity.getValue("Other"), grd, inputColor)
        setGrid("EBIT", cSecurity.getValue("EBIT"), grd, calcColor)
    End Function
    ''' <summary>
    ''' Operating margin uses EBIT as the security reports it, not a figure rebuilt from the
    ''' SG&amp;A and Other rows. Example: Sales 1000, COGS 600 and EBIT 150 give margins of 0.4 and
    ''' 0.15.
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)

        Dim Sales As Single
        Dim costOfSales As Single
        Dim EBIT As Single

        Sales = cSecurity.getValue("Sales")
        costOfSales = cSecurity.getValue("Cost of Goods Sold")
        EBIT = cSecurity.getValue("EBIT")

        ' Gross Profit Margin
        setGridRatio("Gross Profit Margin", Sales - costOfSales, Sales, grd, calcColor, 1)

        ' Operating Profit Margin

        setGridRatio("Operating Profit Margin", EBIT, Sales, grd, calcColor, 1)

    End Sub

End Class

''' <summary>
''' Five-factor split of return on equity: tax burden, interest burden, operating margin, asset
''' turnover and financial leverage, with ROA and ROE as their products.
''' </summary>
Public Class clsROEDupontBurden
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then initializeGrid(cSecurity, grd, True)
        setGrid("Net Income (CO)", cSecurity.getValue("Net Income (CO)"), grd, inputColor)
        setGrid("EBT", cSecurity.getValue("EBT"), grd, calcColor)
        setGrid("EBIT", cSecurity.getValue("EBIT"), grd, calcColor)
        setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        setGrid("Shareholders Equity", cSecurity.getValue("Shareholders Equity"), grd, inputColor)
    End Function


    ''' <summary>
    ''' Worked example: Net Income (CO) 60, EBT 100, EBIT 125, Sales 1000, assets 500, equity 250.
    ''' The factors are 0.6, 0.8, 0.125, 2 and 2, so ROA is 0.12 (60/500) and ROE is 0.24 (60/250).
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)


        Dim Sales As Single
        Dim EBIT As Single
        Dim EBT As Single
        Dim NI_CO As Single
        Dim equity As Single
        Dim assets As Single

        Dim taxBurden_CO As Single
        Dim interestBurden As Single
        Dim operatingMargin As Single
        Dim assetTurnover As Single
        Dim financialLeverage As Single

        assets = cSecurity.getValue("Total Assets")
        equity = cSecurity.getValue("Shareholders Equity")
        NI_CO = cSecurity.getValue("Net Income (CO)")
        Sales = cSecurity.getValue("Sales")
        EBT = cSecurity.getValue("EBT")
        EBIT = cSecurity.getValue("EBIT")

        ' Tax Burden
        If EBT <> 0 Then
            ' Each factor falls back to 0 and shows "N/A" only when its denominator is exactly 0.
            ' Negative denominators pass the test and are used.
            taxBurden_CO = NI_CO / EBT
            setGrid("Tax Burden (CO)", FormatNumber(taxBurden_CO, 4), grd, calcColor)
        Else
            taxBurden_CO = 0
            setGrid("Tax Burden (CO)", "N/A", grd, calcColor)
        End If

        ' Interest Burden
        If EBIT <> 0 Then
            interestBurden = EBT / EBIT
            setGrid("Interest Burden", FormatNumber(interestBurden, 4), grd, calcColor)
        Else
            interestBurden = 0
            setGrid("Interest Burden", "N/A", grd, calcColor)
        End If

        ' Operating Margin
        If Sales <> 0 Then
            operatingMargin = EBIT / Sales
            setGrid("Operating Margin", FormatNumber(operatingMargin, 4), grd, calcColor)
        Else
            operatingMargin = 0
            setGrid("Operating Margin", "N/A", grd, calcColor)
        End If

        ' Asset Turnover
        If assets <> 0 Then
            assetTurnover = Sales / assets
            setGrid("Asset Turnover", FormatNumber(assetTurnover, 4), grd, calcColor)
        Else
            assetTurnover = 0
            setGrid("Asset Turnover", "N/A", grd, calcColor)
        End If

        ' With all factors nonzero, the product collapses to Net Income (CO) over assets. A single
        ' factor set to 0 makes ROA show 0, not "N/A".
        setGrid("ROA (CO)", FormatNumber(taxBurden_CO * interestBurden * operatingMargin * assetTurnover, 4), grd, calcColor)

        ' Financial Leverage
        If equity <> 0 Then
            financialLeverage = assets / equity
            setGrid("Financial Leverage", FormatNumber(financialLeverage, 4), grd, calcColor)
        Else
            financialLeverage = 0
            setGrid("Financial Leverage", "N/A", grd, calcColor)
        End If

        ' ROE is ROA times financial leverage, so it shows 0 whenever any of the five factors was
        ' set to 0.
        setGrid("ROE (CO)", FormatNumber(taxBurden_CO * interestBurden * operatingMargin * assetTurnover * financialLeverage, 4), grd, calcColor)

    End Sub

End Class

''' <summary>
''' Three-factor split of return on equity: asset turnover, profit margin and the equity multiplier.
''' </summary>
Public Class clsROEDupont
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then initializeGrid(cSecurity, grd, True)
        setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        setGrid("Net Income", cSecurity.getValue("Net Income"), grd, inputColor)
        setGrid("Shareholders Equity", cSecurity.getValue("Shareholders Equity"), grd, inputColor)
    End Function

    ''' <summary>
    ''' Worked example: assets 500, Sales 1000, Net Income 60, equity 250. Turnover is 2 and margin
    ''' 0.06, giving ROA 0.12; the multiplier is 2, giving ROE 0.24.
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim inc As Single
        Dim sales As Single
        Dim equity As Single
        Dim assets As Single

        Dim assetTurn_BSF As Single
        Dim profitMargin As Single
        Dim equityMult As Single

        ' Unlike clsROEDupontBurden, this method uses a denominator only when it is positive. Zero
        ' or negative assets, sales or equity show "N/A".
        assets = cSecurity.getValue("Total Assets")
        equity = cSecurity.getValue("Shareholders Equity")
        inc = cSecurity.getValue("Net Income")
        sales = cSecurity.getValue("Sales")

        ' Asset Turnover
        If (assets > 0) Then
            assetTurn_BSF = sales / assets
            setGrid("Asset Turnover", FormatNumber(assetTurn_BSF, 4), grd, calcColor)
        Else
            assetTurn_BSF = 0
            setGrid("Asset Turnover", "N/A", grd, calcColor)
        End If

        ' Profit Margin
        If (sales > 0) Then
            ' ROA is shown only when sales are positive. If assets were not positive, the turnover
            ' is 0 here and ROA shows 0 rather than "N/A".
            profitMargin = inc / sales
            setGrid("Profit Margin", FormatNumber(profitMargin, 4), grd, calcColor)

            ' Return on Assets
            setGrid("Return on Assets", FormatNumber(assetTurn_BSF * profitMargin, 4), grd, calcColor)
        Else
            profitMargin = 0
            setGrid("Profit Margin", "N/A", grd, calcColor)
            setGrid("Return on Assets", "N/A", grd, calcColor)
        End If

        ' Financial Leverage
        If (equity > 0) Then
            ' ROE reuses both factors above, so non-positive sales or assets make it show 0
            ' instead of "N/A" whenever equity is positive.
            equityMult = assets / equity
            setGrid("Financial Leverage", FormatNumber(equityMult, 4), grd, calcColor)

            ' Return on Equity
            setGrid("Return on Equity", FormatNumber(assetTurn_BSF * profitMargin * equityMult, 4), grd, calcColor)
        Else
            equityMult = 0
            setGrid("Financial Leverage", "N/A", grd, calcColor)
            setGrid("Return on Equity", "N/A", grd, calcColor)
        End If
    End Sub

End Class
