''' <summary>
''' Values a security with a two-stage residual-earnings model and shows common-size views of its
''' financial statements, all on the clsDummyModel base. For the residual-earnings model,
''' setParameters copies the inputs from a clsSecurity into fields and echoes them to the grid.
''' calculate2 then reads both discount rates and the market price and calls acctREModel, which
''' sizes the per-year arrays and fills them through calculateREModel. showDetails later reads those
''' same field arrays and totals, so it depends on calculate2 having run with the current stage-1
''' year count. The common-size classes express each statement line against a scale value picked by
''' the subclass's scaleVariable, and the operating-income variant adds a variable/fixed cost split
''' and break-even figures.
''' </summary>
Public Class clsREModel
    Inherits clsDummyModel

    ''' <summary>
    ''' Current book value: it seeds bv(0) and is added again into the intrinsic value.
    ''' </summary>
    Dim myRE_BV As Single
    Dim myRE_D As Single
    Dim myRE_D1 As Single
    Dim myRE_CEPS As Single
    Dim myRE_CEPS1 As Single
    Dim myRE_CEPS2 As Single
    ''' <summary>
    ''' Number of stage-1 years, rounded by CInt. It is the upper index of every per-year array and
    ''' loop.
    ''' </summary>
    Dim myRE_Y1 As Integer
    ''' <summary>
    ''' Stage-1 growth compounds earnings from year 3 on; G2 is the perpetual growth used only in
    ''' the continuing value.
    ''' </summary>
    Dim myRE_G1 As Single
    Dim myRE_G2 As Single
    ''' <summary>
    ''' Ke1 discounts both the stage-1 residual earnings and the continuing value; Ke2 appears only
    ''' in the continuing-value denominator.
    ''' </summary>
    Dim myRE_Ke1 As Single
    Dim myRE_Ke2 As Single
    ''' <summary>
    ''' Payout ratio, applied to dividends from year 2 onward because year 1 takes myRE_D1 directly.
    ''' </summary>
    Dim myRE_PR As Single
    Dim xPrice As Single
    ''' <summary>
    ''' Expected return from twoStageModelER; anything below -998 is shown as N/A.
    ''' </summary>
    Dim myEr As Single
    ''' <summary>
    ''' Per-year arrays indexed 0..myRE_Y1; only bv uses index 0, as the opening book value.
    ''' </summary>
    Dim e() As Single
    Dim d() As Single
    Dim bv() As Single
    Dim re() As Single
    Dim repv() As Single
    ''' <summary>
    ''' Totals written back by calculateREModel through its ByRef parameters.
    ''' </summary>
    Dim abVal As Single
    Dim cVal As Single
    Dim pvcVal As Single
    Dim iv As Single

    ''' <summary>
    ''' Formatted results at indexes 1..15; index 0 is left unset.
    ''' </summary>
    Dim output() As String

    ''' <summary>
    ''' Both rates are consumed in calculate2 through getImputedValue.
    ''' </summary>
    Public Overrides Function needsRate1() As Boolean
        Return True
    End Function


    Public Overrides Function needsRate2() As Boolean
        Return True
    End Function

    Public Overrides Function hasDetails() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Grid layout: column 0 holds labels, column 1 holds single-value results, and column i+1
    ''' holds year i. It relies on the arrays from the last acctREModel call, so myRE_Y1 must not
    ''' have grown since then or the loop indexes past their ends.
    ''' </summary>
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        frm.Text = strLabel
        With frm.DataGrid1
            .Columns.Clear()
            .Columns.Add("0", cSecurity.secName)
            .Columns.Add("1", "")
            For i = 1 To myRE_Y1
                .Columns.Add(i.ToString, i.ToString)
            Next
            .Rows.Add(15)
        End With
        Call disableSorting(frm.DataGrid1)

        gridText(frm.DataGrid1, 1, 0) = "DPS"
        gridText(frm.DataGrid1, 2, 0) = "CEPS"
        gridText(frm.DataGrid1, 3, 0) = "Discount Rate (Ke)"
        gridText(frm.DataGrid1, 4, 0) = "Book Value"
        gridText(frm.DataGrid1, 4, 1) = FormatNumber(bv(0), 4)
        gridText(frm.DataGrid1, 5, 0) = "Growth Rate of Book Value (%)"
        gridText(frm.DataGrid1, 6, 0) = "Residual Earnings"
        gridText(frm.DataGrid1, 7, 0) = "ROCE (%)"
        gridText(frm.DataGrid1, 8, 0) = "PV Residual Earnings(t)"
        gridText(frm.DataGrid1, 9, 0) = "PV of Residual Earnings"
        gridText(frm.DataGrid1, 10, 0) = "Continuing Value"
        gridText(frm.DataGrid1, 11, 0) = "Long Term Ke"
        gridText(frm.DataGrid1, 12, 0) = "PV of Continuing Value"
        gridText(frm.DataGrid1, 13, 0) = "Intrinsic Value"
        gridText(frm.DataGrid1, 14, 0) = "Expected Return"

        For i = 1 To myRE_Y1
            gridText(frm.DataGrid1, 0, i + 1) = ""
            gridText(frm.DataGrid1, 1, i + 1) = FormatNumber(d(i), 4)
            gridText(frm.DataGrid1, 2, i + 1) = FormatNumber(e(i), 4)
            gridText(frm.DataGrid1, 3, i + 1) = FormatNumber(myRE_Ke1, 4)
            gridText(frm.DataGrid1, 4, i + 1) = FormatNumber(bv(i), 4)
            ' Year-over-year book value growth; for year 1 it compares against the opening bv(0).
            gridText(frm.DataGrid1, 5, i + 1) = FormatNumber(100 * (bv(i) / bv(i - 1) - 1), 4)
            gridText(frm.DataGrid1, 6, i + 1) = FormatNumber(re(i), 4)
            ' ROCE divides the year's earnings by the book value at the start of that year.
            gridText(frm.DataGrid1, 7, i + 1) = FormatNumber(100 * e(i) / bv(i - 1), 4)
            gridText(frm.DataGrid1, 8, i + 1) = FormatNumber(repv(i), 4)
        Next
        gridText(frm.DataGrid1, 9, 1) = FormatNumber(abVal, 4)
        gridText(frm.DataGrid1, 10, 1) = FormatNumber(cVal, 4)
        gridText(frm.DataGrid1, 11, 1) = FormatNumber(myRE_Ke2, 4)
        gridText(frm.DataGrid1, 12, 1) = FormatNumber(pvcVal, 4)
        gridText(frm.DataGrid1, 13, 1) = FormatNumber(iv, 4)
        ' The -998 cutoff marks an expected return that could not be produced.
        If myEr < -998.0 Then
            gridText(frm.DataGrid1, 14, 1) = "N/A"
        Else
            gridText(frm.DataGrid1, 14, 1) = FormatNumber(myEr, 4)
        End If
        frm.DataGrid1.AutoResizeColumns()
    End Sub


    ''' <summary>
    ''' The parameters shadow the same-named fields. The arrays are filled in place, so the caller's
    ''' arrays receive the results, and the four totals return by reference. myRE_Y1 must be at
    ''' least 2, because e(2) is written outside any loop.
    ''' </summary>
    Friend Sub calculateREModel(ByVal e() As Single, ByVal d() As Single, ByVal bv() As Single, ByVal re() As Single, ByVal repv() As Single, ByRef abVal As Single, ByRef cVal As Single, ByRef pvCval As Single, ByRef iv As Single)

        bv(0) = myRE_BV
        e(1) = myRE_CEPS1
        e(2) = myRE_CEPS2
        For i = 3 To myRE_Y1
            ' Example: CEPS2 2.2 with G1 0.1 gives e(3) = 2.42.
            e(i) = e(i - 1) * (1 + myRE_G1)
        Next i
        abVal = 0.0
        d(1) = myRE_D1
        ' Dividends after year 1 come from earnings times payout; for instance, 2.2 × 0.5 gives
        ' 1.1.
        For i = 2 To myRE_Y1
            d(i) = e(i) * myRE_PR
        Next

        ' Clean-surplus roll-forward, where book value grows by earnings less dividends, and
        ' residual earnings charge Ke1 on opening book. Example with BV 10, e(1) 2, d(1) 1 and Ke1
        ' 0.1: bv(1) = 11, re(1) = 1, repv(1) = 0.909. Years 2 and 3 of the example also give
        ' 0.909 each, so abVal is 2.727.
        For i = 1 To myRE_Y1
            bv(i) = bv(i - 1) + e(i) - d(i)
            re(i) = e(i) - bv(i - 1) * myRE_Ke1
            repv(i) = re(i) / (1 + myRE_Ke1) ^ i
            abVal = abVal + repv(i)
        Next
        ' Perpetuity on the final stage-1 residual earnings grown one year. With re(3) 1.21, G2
        ' 0.02 and Ke2 0.1 it gives 1.21 × 1.02 / 0.08 = 15.43. Equal Ke2 and G2 divide by zero,
        ' which for Single yields infinity rather than an exception.
        cVal = re(myRE_Y1) * (1 + myRE_G2) / (myRE_Ke2 - myRE_G2)
        ' Discounted at Ke1 over the full stage-1 horizon: 15.43 / 1.1^3 = 11.59, so iv = 2.727 +
        ' 11.59 + 10 = 24.32.
        pvCval = cVal / ((1 + myRE_Ke1) ^ myRE_Y1)
        iv = abVal + pvCval + myRE_BV
    End Sub


    ''' <summary>
    ''' ReDim allocates new zeroed arrays of myRE_Y1 + 1 slots on each call, so no values carry over
    ''' from a previous run.
    ''' </summary>
    Public Function acctREModel() As String()
        ReDim output(15)
        ReDim e(myRE_Y1)
        ReDim d(myRE_Y1)
        ReDim bv(myRE_Y1)
        ReDim re(myRE_Y1)
        ReDim repv(myRE_Y1)

        calculateREModel(e, d, bv, re, repv, abVal, cVal, pvcVal, iv)

        output(1) = FormatNumber(xPrice, 2)
        output(2) = FormatNumber(abVal, 2)
        output(3) = FormatNumber(pvcVal, 2)
        output(4) = FormatNumber(iv, 2)
        ' Premium over book is the present value of residual earnings plus continuing value,
        ' without book value.
        output(5) = FormatNumber(abVal + pvcVal, 2)
        ' Market price minus the full intrinsic value; it is the same quantity as price minus
        ' output(4).
        output(6) = FormatNumber(xPrice - (abVal + pvcVal + myRE_BV), 2)
        output(7) = FormatNumber(myRE_BV, 2)
        output(8) = FormatNumber(myRE_CEPS1, 2)
        output(9) = FormatNumber(myRE_CEPS2, 2)
        output(10) = FormatNumber(myRE_Y1, 0)
        output(11) = FormatNumber(myRE_G1, 4)
        output(12) = FormatNumber(myRE_G2, 4)
        output(13) = FormatNumber(myRE_Ke1, 4)
        output(14) = FormatNumber(myRE_Ke2, 4)
        output(15) = FormatNumber(myRE_PR, 4)

        ' myEr is set after output is filled, so it is not among the returned strings; calculate2
        ' and showDetails read it from the field. The last argument is market price minus opening
        ' book value.
        myEr = twoStageModelER(re, myRE_Y1, myRE_G1, myRE_G2, (xPrice - bv(0)))
        acctREModel = output
    End Function


    ''' <summary>
    ''' Expects setParameters to have loaded the other inputs first; only the two discount rates and
    ''' the price are read here.
    ''' </summary>
    Public Overrides Sub calculate2(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        myRE_Ke1 = cSecurity.getImputedValue("Stage 1 Discount Rate")
        myRE_Ke2 = cSecurity.getImputedValue("Stage 2 Discount Rate")
        xPrice = cSecurity.getValue("Market Price")
        output = acctREModel()

        setGrid("Calculated Value", output(4), grd, calcColor)
        setGrid("PV Abnormal Earnings", output(2), grd, calcColor)
        setGrid("PV Continuing Value", output(3), grd, calcColor)
        setGrid("Premium over Book", output(5), grd, calcColor)
        If myEr > -998.0 Then
            setGrid("Expected Return", FormatNumber(myEr, 4), grd, calcColor)
        Else
            setGrid("Expected Return", "N/A", grd, calcColor)
        End If
    End Sub

    ''' <summary>
    ''' When clearGrid is set, the grid is re-initialised before any rows are written.
    ''' </summary>
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid = True Then
            Call initializeGrid(cSecurity, grd, True)
        End If

        ' myRE_D and myRE_CEPS are read here but do not enter calculateREModel.
        myRE_BV = cSecurity.getValue("Book Value of Equity")
        myRE_D = cSecurity.getValue("Annual Dividend")
        myRE_D1 = cSecurity.getValue("Year 1 Dividend")
        myRE_CEPS = cSecurity.getValue("Comprehensive Income")
        myRE_CEPS1 = cSecurity.getValue("Comprehensive Income 1")
        myRE_CEPS2 = cSecurity.getValue("Comprehensive Income 2")
        myRE_Y1 = CInt(cSecurity.getValue("Years in Stage 1"))
        myRE_G1 = cSecurity.getValue("Stage 1 Growth Rate")
        myRE_G2 = cSecurity.getValue("Stage 2 Growth Rate")
        myRE_PR = cSecurity.getValue("Dividend Payout Ratio")

        setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)
        setGrid("Year 1 Dividend", cSecurity.getValue("Year 1 Dividend"), grd, inputColor)
        setGrid("Comprehensive Income", cSecurity.getValue("Comprehensive Income"), grd, inputColor)
        setGrid("Comprehensive Income 1", cSecurity.getValue("Comprehensive Income 1"), grd, inputColor)
        setGrid("Comprehensive Income 2", cSecurity.getValue("Comprehensive Income 2"), grd, inputColor)
        setGrid("Years in Stage 1", cSecurity.getValue("Years in Stage 1"), grd, inputColor)
        setGrid("Stage 1 Growth Rate", cSecurity.getValue("Stage 1 Growth Rate"), grd, inputColor)
        setGrid("Stage 2 Growth Rate", cSecurity.getValue("Stage 2 Growth Rate"), grd, inputColor)
        ' The payout ratio is coloured as an imputed value, unlike the other inputs.
        setGrid("Dividend Payout Ratio", cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)
    End Function
End Class

''' <summary>
''' Shared common-size layout; subclasses pick the scale only by setting scaleVariable in their
''' constructors.
''' </summary>
Public Class clsCommonSize
    Inherits clsDummyModel

    ''' <summary>
    ''' Name of the raw value used as the denominator; it is also shown in the column header.
    ''' </summary>
    Friend scaleVariable As String
    Friend scaleValue As Single

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        scaleValue = cSecurity.getRawValue(scaleVariable)

        ' A zero scale is replaced by 1, so setGridRatio never receives a zero denominator.
        If scaleValue = 0.0 Then scaleValue = 1.0

        If clearGrid = True Then
            Call initializeGrid(cSecurity, grd, False)
        End If
        ' The header is relabelled only when boolCalcAll is False.
        If boolCalcAll = False Then grd.dg.Columns(1).HeaderText = "% of " & scaleVariable

        setGrid("Income Statement", "", grd, rawColor)
        setGridRatio("Sales", cSecurity.getRawValue("Sales"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Cost of Goods Sold", cSecurity.getRawValue("Cost of Goods Sold"), scaleValue, grd, inputColor, 100.0)
        ' Gross margin is derived from sales and COGS rather than read, and it is passed as a
        ' 4-decimal string.
        setGridRatio("Gross Margin", _
          FormatNumber(cSecurity.getRawValue("Sales") - cSecurity.getRawValue("Cost of Goods Sold"), 4), scaleValue, grd, calcColor, 100.0)
        setGridRatio("SG&A", cSecurity.getRawValue("SG&A"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Other", cSecurity.getRawValue("Other"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("EBIT", cSecurity.getRawValue("EBIT"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Interest Expense", cSecurity.getRawValue("Interest Expense"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("EBT", cSecurity.getRawValue("EBT"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Net Income", cSecurity.getRawValue("Net Income"), scaleValue, grd, inputColor, 100.0)

        setGrid("Balance Sheet", "", grd, rawColor)
        setGrid("Assets", "", grd, rawColor)
        setGridRatio("Cash & Cash Equivalents", cSecurity.getRawValue("Cash & Cash Equivalents"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Inventory", cSecurity.getRawValue("Inventory"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Receivables", cSecurity.getRawValue("Receivables"), scaleValue, grd, inputColor, 100.0)
        Dim curAs As Single = cSecurity.getRawValue("Current Assets")
        Dim cash As Single = cSecurity.getRawValue("Cash & Cash Equivalents")
        Dim inv As Single = cSecurity.getRawValue("Inventory")
        Dim rec As Single = cSecurity.getRawValue("Receivables")
        ' Residual line: for example, current assets 100 minus cash 20, inventory 30 and
        ' receivables 25 leaves 25.
        setGridRatio("Other Current Assets", _
          curAs - cash - inv - rec, scaleValue, grd, calcColor, 100.0)
        setGridRatio("Current Assets", cSecurity.getRawValue("Current Assets"), scaleValue, grd, inputColor, 100.0)
        Dim totalAs As Single = cSecurity.getRawValue("Total Assets")
        ' Non-current assets are derived as total assets minus current assets.
        setGridRatio("Non Current Assets", totalAs - curAs, scaleValue, grd, calcColor, 100.0)
        setGridRatio("Total Assets", cSecurity.getRawValue("Total Assets"), scaleValue, grd, inputColor, 100.0)

        setGrid("Liabilities", "", grd, rawColor)
        setGridRatio("Payables", cSecurity.getRawValue("Payables"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Short-term borrowings", cSecurity.getRawValue("Short-term borrowings"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Long-term Debt due within 1-year", cSecurity.getRawValue("Long-term Debt due within 1-year"), scaleValue, grd, inputColor, 100.0)
        Dim curLi As Single = cSecurity.getRawValue("Current Liabilities")
        ' Residual of current liabilities after the three listed items, computed the same way as
        ' other current assets.
        setGridRatio("Other Current Liabilities", _
                     curLi - cSecurity.getRawValue("Payables") - cSecurity.getRawValue("Short-term borrowings") - cSecurity.getRawValue("Long-term Debt due within 1-year"), scaleValue, grd, calcColor, 100.0)
        setGridRatio("Current Liabilities", cSecurity.getRawValue("Current Liabilities"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Long-term Debt", cSecurity.getRawValue("Long-term Debt"), scaleValue, grd, inputColor, 100.0)
        ' Non-current liabilities are derived as total liabilities minus current liabilities.
        setGridRatio("Non Current Liabilities", cSecurity.getRawValue("Total Liabilities") - curLi, scaleValue, grd, calcColor, 100.0)
        setGridRatio("Total Liabilities", cSecurity.getRawValue("Total Liabilities"), scaleValue, grd, inputColor, 100.0)

        setGridRatio("Shareholders Equity", cSecurity.getRawValue("Shareholders Equity"), scaleValue, grd, inputColor, 100.0)

        setGrid("Add'l Variables", "", grd, rawColor)
        setGridRatio("Cash Flow from Operations", cSecurity.getRawValue("Cash Flow from Operations"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Net Cash used in Investing Activities", cSecurity.getRawValue("Net Cash used in Investing Activities"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Free Cash Flow", cSecurity.getRawValue("Free Cash Flow"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Free Cash Flow to Equity", cSecurity.getRawValue("Free Cash Flow to Equity"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Capital Expenditures", cSecurity.getRawValue("Capital Expenditures"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("EBITDA", cSecurity.getRawValue("EBITDA"), scaleValue, grd, inputColor, 100.0)
    End Function
End Class

''' <summary>
''' Scales every line by total assets.
''' </summary>
Public Class clsCommonSizeAssets
    Inherits clsCommonSize

    Sub New()
        scaleVariable = "Total Assets"
    End Sub
End Class

''' <summary>
''' Scales every line by sales.
''' </summary>
Public Class clsCommonSizeSales
    Inherits clsCommonSize

    Sub New()
        scaleVariable = "Sales"
    End Sub
End Class

''' <summary>
''' Scales every line by market price.
''' </summary>
Public Class clsCommonSizePrice
    Inherits clsCommonSize

    Sub New()
        scaleVariable = "Market Price"
    End Sub
End Class

''' <summary>
''' Sales-scaled view that replaces the base layout with the income statement plus a
''' variable-costing and break-even section.
''' </summary>
Public Class clsCommonSizeOperInc
    Inherits clsCommonSize

    Sub New()
        scaleVariable = "Sales"
    End Sub

    ''' <summary>
    ''' The first part repeats the base class's zero-scale guard and income-statement rows; the
    ''' balance-sheet section is omitted.
    ''' </summary>
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        scaleValue = cSecurity.getRawValue(scaleVariable)

        If scaleValue = 0.0 Then scaleValue = 1.0

        If clearGrid = True Then
            Call initializeGrid(cSecurity, grd, False)
        End If
        If boolCalcAll = False Then grd.dg.Columns(1).HeaderText = "% of " & scaleVariable

        setGrid("Income Statement", "", grd, rawColor)
        Dim sales As Single = cSecurity.getRawValue("Sales")
        Dim cogs As Single = cSecurity.getRawValue("Cost of Goods Sold")
        setGridRatio("Sales", cSecurity.getRawValue("Sales"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Cost of Goods Sold", cogs, scaleValue, grd, inputColor, 100.0)
        setGridRatio("Gross Margin", _
          FormatNumber(sales - cogs, 4), scaleValue, grd, calcColor, 100.0)
        Dim sga As Single = cSecurity.getRawValue("SG&A")
        Dim other As Single = cSecurity.getRawValue("Other")
        setGridRatio("SG&A", sga, scaleValue, grd, inputColor, 100.0)
        setGridRatio("Other", other, scaleValue, grd, inputColor, 100.0)
        setGridRatio("EBIT", cSecurity.getRawValue("EBIT"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Interest Expense", cSecurity.getRawValue("Interest Expense"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("EBT", cSecurity.getRawValue("EBT"), scaleValue, grd, inputColor, 100.0)
        setGridRatio("Net Income", cSecurity.getRawValue("Net Income"), scaleValue, grd, inputColor, 100.0)

        setGrid("Variable Costing Income", "", grd, rawColor)
        ' The rates multiply costs directly, so they are fractions: a COGS of 600 at 0.6 gives a
        ' variable part of 360 and a fixed part of 240.
        Dim rateCogs As Single = cSecurity.getValue("% Variable COGS")
        Dim rateSga As Single = cSecurity.getValue("% Variable SG&A")
        Dim rateOth As Single = cSecurity.getValue("% Variable Other")
        setGrid("% Variable COGS", cSecurity.getValue("% Variable COGS"), grd, inputColor)
        setGrid("% Variable SG&A", cSecurity.getValue("% Variable SG&A"), grd, inputColor)
        setGrid("% Variable Other", cSecurity.getValue("% Variable Other"), grd, inputColor)
        ' The trailing space keeps this label distinct from the earlier Sales entry.
        setGridRatio("Sales ", cSecurity.getRawValue("Sales"), scaleValue, grd, inputColor, 100.0)
        Dim varCogs As Single = cogs * rateCogs
        Dim varSga As Single = sga * rateSga
        Dim varOth As Single = other * rateOth
        setGridRatio("Less Variable COGS", varCogs, scaleValue, grd, calcColor, 100.0)
        setGridRatio("Less Variable SG&A", varSga, scaleValue, grd, calcColor, 100.0)
        setGridRatio("Less Variable Other", varOth, scaleValue, grd, calcColor, 100.0)

        ' Contribution margin is sales less the three variable parts.
        Dim varCm As Single = sales - varCogs - varSga - varOth
        setGridRatio("Contribution Margin", FormatNumber(varCm, 4), scaleValue, grd, calcColor, 100.0)

        Dim fixCogs As Single = cogs - varCogs
        Dim fixSga As Single = sga - varSga
        Dim fixOth As Single = other - varOth
        setGridRatio("Less Fixed COGS", fixCogs, scaleValue, grd, calcColor, 100.0)
        setGridRatio("Less Fixed SG&A", fixSga, scaleValue, grd, calcColor, 100.0)
        setGridRatio("Less Fixed Other", fixOth, scaleValue, grd, calcColor, 100.0)

        Dim tfc As Single = fixCogs + fixSga + fixOth
        setGridRatio("Total Fixed Costs (TFC)", tfc, scaleValue, grd, calcColor, 100.0)

        ' Because the variable and fixed parts sum back to the full costs, this equals sales minus
        ' COGS, SG&A and Other.
        Dim opInc As Single = varCm - tfc
        setGridRatio("Operating Income (EBIT)", opInc, scaleValue, grd, calcColor, 100.0)

        ' Divides by raw sales, not the guarded scaleValue, so zero sales give NaN or infinity
        ' here and in the lines after it.
        Dim cmr As Single = varCm / sales
        setGrid("Contribution Margin Ratio (CMR)", FormatNumber(cmr, 4), grd, calcColor)

        ' Example: sales 1000 and contribution margin 400 give a CMR of 0.4; a TFC of 300 then
        ' gives break-even revenue of 750.
        Dim beRev As Single = tfc / cmr
        setGridRatio("B/E Sales Revenue = TFC/CMR", beRev, scaleValue, grd, calcColor, 100.0)

        ' Break-even revenue as a share of actual sales, which is 0.75 in the example above.
        setGrid("B/E Margin", FormatNumber(beRev / sales, 4), grd, calcColor)
    End Function
End Class
