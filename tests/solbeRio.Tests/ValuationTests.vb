Imports System.Reflection

''' <summary>
''' The valuation jobs through the workspace's own path: the models that initialize registers,
''' the model and rate trees of frmValuation, showparameters and calculate, the option calculator.
''' </summary>
Public Class ValuationTests
    ''' <summary>
    ''' The private members of frmValuation and frmOpCalc are reached by reflection with these
    ''' flags.
    ''' </summary>
    Private Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New()
        ' xUnit makes a new instance for each test, so each test starts from reset's Demo state
        ' with its own download folder.
        reset()
    End Sub

    ''' <summary>A stock as a dataset line "name=field=value" sets it.</summary>
    Private Shared Function stock(ByVal name As String, ByVal ParamArray lines() As String) As clsSecurity
        Dim s As New clsSecurity
        s.secName = name
        For Each l As String In lines
            ' The line is prefixed with the stock name and split on "=", so "Beta=1.5" reaches
            ' setField1 as {"ABC", "Beta", "1.5"}, and longer lines such as Net Income's carry
            ' their numerator and denominator parts as further items.
            s.setField1((name & "=" & l).Split("="c))
        Next
        Return s
    End Function

    ''' <summary>The workspace as frmValuation_Load leaves it, with the stocks loaded.</summary>
    Private Shared Function workspace(ByVal ParamArray stocks() As clsSecurity) As frmValuation
        Dim f As New frmValuation
        ' The same global set-up that the form's load performs, run before the models are added.
        initialize()
        addDescriptions()
        ' dgData is private, so the grid wrapper that the form's methods write through is set by
        ' reflection.
        GetType(frmValuation).GetField("dgData", flags).SetValue(f, New clsGrdData With {.dg = f.DataGridView1})
        ' addVTModels fills TreeView1 with the model nodes that calculate later finds by key.
        GetType(frmValuation).GetMethod("addVTModels", flags).Invoke(f, Nothing)
        ' A fresh dictionary holds only the given stocks; two stocks with the same name would make
        ' Add throw.
        security = New Dictionary(Of String, clsSecurity)
        For Each s As clsSecurity In stocks
            security.Add(s.secName, s)
            f.cmbSecurity.Items.Add(s.secName)
        Next
        ' Selecting index 0 makes the first stock current, so at least one stock must be passed.
        f.cmbSecurity.SelectedIndex = 0
        Return f
    End Function

    ''' <summary>Picks a model and its rates in the trees and presses Calculate.</summary>
    Private Shared Sub calculate(ByVal f As frmValuation, ByVal model As String, Optional ByVal rate1 As String = Nothing, Optional ByVal rate2 As String = Nothing)
        ' Find searches every level by key and (0) takes the first hit, so an unknown model key
        ' throws here.
        f.TreeView1.SelectedNode = f.TreeView1.Nodes.Find(model, True)(0)
        ' Rate keys such as "1" or "2" name child nodes of the first root of each rate tree.
        If rate1 IsNot Nothing Then f.tvDisc1.SelectedNode = f.tvDisc1.Nodes(0).Nodes(rate1)
        If rate2 IsNot Nothing Then f.tvDisc2.SelectedNode = f.tvDisc2.Nodes(0).Nodes(rate2)
        ' The steps follow the user's path: the selections are shown, then the parameters are laid
        ' out, then the value is computed.
        GetType(frmValuation).GetMethod("showSelections", flags).Invoke(f, Nothing)
        f.showparameters(True)
        GetType(frmValuation).GetMethod("calculate", flags).Invoke(f, Nothing)
    End Sub

    ''' <summary>The value column of the grid row with that label.</summary>
    Private Shared Function cell(ByVal dg As DataGridView, ByVal label As String, Optional ByVal col As Integer = 1) As String
        For Each r As DataGridViewRow In dg.Rows
            ' Column 0 holds the label; the first matching row wins, and Nothing comes back when
            ' no row matches.
            If CStr(r.Cells(0).Value) = label Then Return CStr(r.Cells(col).Value)
        Next
        Return Nothing
    End Function

    Private Shared Function row(ByVal dg As DataGridView, ByVal label As String) As DataGridViewRow
        ' Unlike cell, First throws when the label is missing.
        Return dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = label)
    End Function

    ''' <summary>
    ''' Inputs for the dividend, free cash flow and CAPM-style rate models; the Net Income line also
    ''' gives a numerator of 3000 and a default denominator.
    ''' </summary>
    Private Shared ReadOnly dividendStock As String() = {"Market Price=40", "Annual Dividend=2", "Growth Rate=0.05", "Discount Rate=0.10", _
        "Stage 1 Growth Rate=0.10", "Stage 2 Growth Rate=0.04", "Years in Stage 1=3", "Stage 1 Discount Rate=0.12", "Stage 2 Discount Rate=0.09", _
        "Net Income=3=Numerator=3000=Denominator=Default=Scaling=1", "Risk Free Rate=0.04", "Beta=1.5", "Equity Premium=0.06"}

    <Fact>
    Public Sub ChoosingAStockShowsItsParametersAndRawValuesByKind()
        Dim f As frmValuation = workspace(stock("ABC", dividendStock))
        calculate(f, cmFCF_INC_NoTDR1, "1")
        Dim dg As DataGridView = f.DataGridView1
        Assert.Equal("40.000", cell(dg, "Market Price"))
        ' Column 2 holds the raw value, here the numerator 3000 rather than the per-share 3.
        Assert.Equal("3,000.00", cell(dg, "Net Income", 2))
        ' Input, derived and calculated rows are told apart by the back color of their value cell.
        Assert.Equal(inputColor, row(dg, "Net Income").Cells(1).Style.BackColor)
        Assert.Equal(imputedColor, row(dg, "Derived Free Cash Flow to Equity").Cells(1).Style.BackColor)
        Assert.Equal(calcColor, row(dg, "Calculated Value").Cells(1).Style.BackColor)
    End Sub

    <Fact>
    Public Sub OneStageDividendValueIsD0TimesOnePlusGOverKMinusG()
        Dim f As frmValuation = workspace(stock("ABC", dividendStock))
        calculate(f, cmDiv1, "1")
        ' 2 x 1.05 / (0.10 - 0.05) = 42; at price 40, k = 2.1/40 + 0.05 and g = (4 - 2)/42.
        Assert.Equal(42.0, CDbl(cell(f.DataGridView1, "Calculated Value")), 3)
        Assert.Equal(0.1025, CDbl(cell(f.DataGridView1, "Implied Expected Return")), 4)
        Assert.Equal(0.04762, CDbl(cell(f.DataGridView1, "Implied Growth Rate")), 4)
        ' The calculation also opens the details window and lists the formula's steps in it.
        Assert.True(fDetails.Visible)
        Assert.Equal("42.0000", cell(fDetails.DataGrid1, "Intrinsic Value = D1/(k-g)"))
    End Sub

    <Fact>
    Public Sub TwoStageDividendValueAddsTheDiscountedStage2Perpetuity()
        Dim f As frmValuation = workspace(stock("ABC", dividendStock))
        calculate(f, cmDiv2, "1", "1")
        ' 2.2/1.12 + 2.42/1.12^2 + 2.662/1.12^3 + (2.662 x 1.04 / 0.05)/1.12^3 = 45.1992
        Assert.Equal(45.1992, CDbl(cell(f.DataGridView1, "Calculated Value")), 3)
        ' The model label ends with one line per chosen rate, naming how that rate was set.
        Assert.EndsWith(Environment.NewLine & "Stage 1 Discount Rate; User Defined" & Environment.NewLine & "Stage 2 Discount Rate; User Defined", f.lblModel.Text)
        Assert.Equal("Year 3 Dividend", CStr(fDetails.DataGrid1.Item(0, 6).Value))
        ' Row 6 holds the third year's dividend discounted: 2.662 / 1.12^3 = 2.662 / 1.404928 =
        ' 1.8948.
        Assert.Equal("1.8948", CStr(fDetails.DataGrid1.Item(2, 6).Value))
    End Sub

    <Fact>
    Public Sub SteadyStateStartsStage2FromEarnings()
        Dim f As frmValuation = workspace(stock("ABC", dividendStock))
        calculate(f, cmFCF_INC_NoTDR2_SS, "1", "1")
        ' FCFE 3 + 2.8 - 1 - 1 + 1 = 4.8 for three years at 10%, then stage 2 from earnings 3:
        ' 4.8 x (1.1/1.12 + 1.1^2/1.12^2 + 1.1^3/1.12^3) + 3 x 1.1^3 x 1.04 / 0.05 / 1.12^3 = 73.008
        Assert.Equal(73.008, CDbl(cell(f.DataGridView1, "Calculated Value")), 2)
    End Sub

    <Fact>
    Public Sub NegativeValueGivesTheRedWarningAndNoAnswerShowsNA()
        ' A growth rate of 0.12 above the rate of 0.10 makes the denominator negative: 2 x 1.12 /
        ' (0.10 - 0.12) = -112.
        Dim f As frmValuation = workspace(stock("ABC", "Market Price=0", "Annual Dividend=2", "Growth Rate=0.12", "Discount Rate=0.10"))
        calculate(f, cmDiv1, "1")
        Assert.True(CDbl(cell(f.DataGridView1, "Calculated Value")) < 0)
        Assert.Equal(Color.Red, f.lblStatus.BackColor)
        ' With a price of 0 there is no implied return or growth, so both show N/A.
        Assert.Equal("N/A", cell(f.DataGridView1, "Implied Expected Return"))
        Assert.Equal("N/A", cell(f.DataGridView1, "Implied Growth Rate"))
    End Sub

    <Fact>
    Public Sub RateChoicesSetTheDiscountRate()
        Dim f As frmValuation = workspace(stock("ABC", dividendStock))
        calculate(f, cmDiv1, "2")
        Assert.Equal(0.13, CDbl(cell(f.DataGridView1, "Discount Rate")), 5)      ' 0.04 + 1.5 x 0.06
        calculate(f, cmDiv1, "5")
        ' Rate choice "5" shows the Blume adjusted beta, 0.67 x 1.5 + 0.33 = 1.335.
        Assert.Equal(1.335, CDbl(cell(f.DataGridView1, "Blume Adjusted Beta")), 5)
        calculate(f, cmDiv2, "1", "3")
        Assert.Equal(0.1, CDbl(cell(f.DataGridView1, "Stage 2 Discount Rate")), 5) ' 0.04 + 0.06
        ' MCPM as a rate is the MCPM model's own result for the same inputs.
        calculate(f, cmMCPM)
        Dim mcpm As String = cell(f.DataGridView1, "MCPM Discount Rate")
        calculate(f, cmDiv1, "4")
        ' The two are compared as text, so both the value and its formatting must match.
        Assert.Equal(mcpm, cell(f.DataGridView1, "Discount Rate"))
    End Sub

    <Fact>
    Public Sub RatioModelsShowTheirFieldsAndSectionsAddUp()
        ' EBIT is 30 - 18 - 5 - 2 = 5; the current assets named here leave 12 - 3 - 4 - 2 = 3 as
        ' other current assets.
        Dim f As frmValuation = workspace(stock("ABC", "Net Income=3", "Sales=30", "Cost of Goods Sold=18", "SG&A=5", "Other=2", "Add Depreciation and Amortization=1.5", _
            "Total Assets=50", "Current Assets=12", "Cash & Cash Equivalents=3", "Inventory=4", "Receivables=2"))
        calculate(f, cmBusSummary)
        Assert.Equal("0.10000", cell(f.DataGridView1, "Profit Margin"))          ' net income / sales
        calculate(f, cmPCash)
        Assert.Equal("6.50000", cell(f.DataGridView1, "EBITDA"))                 ' EBIT 5 + D&A 1.5
        ' Common size: the current-asset rows add up to Current Assets, and with the non-current
        ' rest to 100% of Total Assets.
        calculate(f, cmCAssets)
        Dim pct As Func(Of String, Double) = Function(label) CDbl(cell(f.DataGridView1, label))
        ' As percentages of total assets of 50, these are 6 + 8 + 4 + 6 = 24.
        Assert.Equal(pct("Current Assets"), pct("Cash & Cash Equivalents") + pct("Inventory") + pct("Receivables") + pct("Other Current Assets"), 3)
        ' Non current assets are 50 - 12 = 38, or 76%.
        Assert.Equal(100.0, pct("Current Assets") + pct("Non Current Assets"), 3)
        ' DuPont: once EBT (EBIT 5 less interest) is 0, the tax burden row shows N/A.
        calculate(f, cmRatio_ROEDupontBurden)
        ' The form reads the shared security dictionary, so a field changed on the stock is picked
        ' up by the next calculate.
        security("ABC").setField1("ABC=Interest Expense=5".Split("="c))
        calculate(f, cmRatio_ROEDupontBurden)
        Assert.Equal("N/A", cell(f.DataGridView1, "Tax Burden (CO)"))
    End Sub

    <Fact>
    Public Sub GridTooltipShowsTheFieldsDescription()
        Dim f As frmValuation = workspace(stock("ABC", dividendStock))
        calculate(f, cmDiv1, "1")
        ' A point two pixels inside the label cell of the Market Price row, which is passed to the
        ' form's own mouse-move handler.
        Dim r As Rectangle = f.DataGridView1.GetCellDisplayRectangle(0, row(f.DataGridView1, "Market Price").Index, False)
        GetType(frmValuation).GetMethod("DataGridView1_MouseMove", flags).Invoke(f, {Nothing, New MouseEventArgs(MouseButtons.None, 0, r.X + 2, r.Y + 2, 0)})
        Assert.Equal(cDescriptionPrice, f.ToolTip1.GetToolTip(f.DataGridView1))
    End Sub

    <Fact>
    Public Sub EveryModelOfTheTreeCalculates()
        Dim f As frmValuation = workspace(stock("ABC", dividendStock))
        ' Every public field of addModels whose name starts with "cm" is a model key; keys that
        ' are not in the tree are skipped, and the others use rate choice "2" in both trees.
        For Each key As String In GetType(addModels).GetFields().Where(Function(x) x.Name.StartsWith("cm")).Select(Function(x) CStr(x.GetValue(Nothing)))
            If f.TreeView1.Nodes.Find(key, True).Length = 0 Then Continue For
            ' vModels holds a model object for every key that the tree shows.
            Assert.NotNull(vModels(key))
            calculate(f, key, "2", "2")
            ' Each model must calculate from the same stock without putting an error on the status
            ' label.
            Assert.DoesNotContain("Error", f.lblStatus.Text)
        Next
    End Sub

    <Fact>
    Public Sub CalculateForAllListsEveryStock()
        ' DEF and GHI have only one field each, yet every stock gets a row.
        Dim f As frmValuation = workspace(stock("ABC", dividendStock), stock("DEF", "Market Price=50"), stock("GHI", "Annual Dividend=3"))
        calculate(f, cmDiv1, "1")
        GetType(frmValuation).GetMethod("calculateForAll", flags).Invoke(f, Nothing)
        ' calculateForAll opens the dataset window, which is found among the open forms.
        Dim dg As DataGridView = Application.OpenForms.OfType(Of frmSecurity).First().dg1
        ' Rows with an empty first cell are not counted.
        Assert.Equal(3, dg.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Cells(0).Value IsNot Nothing))
        ' This is ABC's one-stage dividend value, 42, as in the earlier test.
        Assert.Equal("42.000", CStr(dg.Rows(0).Cells("Calculated Value").Value))
        ' The Period Ending column is tagged as not holding a value.
        Assert.Equal("nonvalue", CStr(dg.Columns("Period Ending").Tag))
    End Sub

    <Fact>
    Public Sub OptionCalculatorPricesAndFindsTheVolatilityBack()
        ' Four runs: European and American, each as a call and as a put, on the same inputs.
        For Each american As Boolean In {False, True}
            For Each isCall As Boolean In {True, False}
                Dim f As New frmOpCalc
                f.txtUnderlying.Text = "100" : f.txtStrikePrice.Text = "95" : f.txtVolatility.Text = "0.3"
                f.txtInterestRate.Text = "0.05" : f.txtMaturity.Text = "0.5" : f.txtDivYield.Text = "0"
                f.chkAmer.Checked = american
                f.rdCall.Checked = isCall
                f.rdPut.Checked = Not isCall
                ' The first click prices the option from the volatility of 0.3.
                GetType(frmOpCalc).GetMethod("cmdCalculate_Click", flags).Invoke(f, {Nothing, EventArgs.Empty})
                Dim price As String = f.lblPrice.Text.Replace("Calc Option Price: ", "")
                Assert.True(CDbl(price) > 0)
                ' Feeding that price back as the market price makes the next click solve for the
                ' volatility, which must come back as 0.3 to two places.
                f.txtOptionPrice.Text = price
                GetType(frmOpCalc).GetMethod("cmdCalculate_Click", flags).Invoke(f, {Nothing, EventArgs.Empty})
                Assert.Equal(0.3, CDbl(f.lblImpVol.Text.Replace("Implied volatility: ", "")), 2)
                ' Without a market price there is no implied volatility to copy.
                f.txtOptionPrice.Text = ""
                GetType(frmOpCalc).GetMethod("cmdCalculate_Click", flags).Invoke(f, {Nothing, EventArgs.Empty})
                GetType(frmOpCalc).GetMethod("btnCopyImpVol_Click", flags).Invoke(f, {Nothing, EventArgs.Empty})
                ' FormatNumber(0, 5) is zero with five decimals in the current culture.
                Assert.Equal(FormatNumber(0, 5), Clipboard.GetText)
            Next
        Next
        ' Black-Scholes European call: 100, 95, 30%, 5%, half a year.
        Dim bs As New clsBSOP With {.optionType = 1, .underlyingPrice = 100, .strikePrice = 95, .volatility = 0.3, .riskFree = 0.05, .maturity = 0.5}
        Assert.Equal(12.33, bs.price(), 2)
        ' Gamma and vega are the normal density: gamma = n(d1)/(S sigma sqrt(T)), vega = S n(d1) sqrt(T).
        Dim d1 As Double = (Math.Log(100 / 95) + (0.05 + 0.045) * 0.5) / (0.3 * Math.Sqrt(0.5))
        Dim n As Double = Math.Exp(-d1 * d1 / 2) / Math.Sqrt(2 * Math.PI)
        ' Ratios within two parts per million of 1 allow for rounding in the normal density.
        Assert.InRange(bs.gamma() / (n / (100 * 0.3 * Math.Sqrt(0.5))), 0.999998, 1.000002)
        Assert.InRange(bs.vega() / (100 * n * Math.Sqrt(0.5)), 0.999998, 1.000002)
    End Sub

    <Fact>
    Public Sub EarningsGrowthModelShowsTrailingAndLeadingPERatios()
        ' Comprehensive Income is the trailing figure and Comprehensive Income 1 the leading one,
        ' as the two ratios below show.
        Dim f As frmValuation = workspace(stock("ABC", "Market Price=40", "Comprehensive Income=1.6", "Comprehensive Income 1=2", "Comprehensive Income 2=2.4", _
            "Years in Stage 1=3", "Stage 1 Growth Rate=0.1", "Stage 2 Growth Rate=0.04", "Stage 1 Discount Rate=0.1", "Stage 2 Discount Rate=0.1"))
        calculate(f, cmEGModel, "1", "1")
        ' Price over comprehensive income: 40 / 1.6 = 25 trailing, 40 / 2 = 20 leading.
        Assert.Equal(25.0, CDbl(cell(f.DataGridView1, "P/E Ratio")), 3)
        Assert.Equal(20.0, CDbl(cell(f.DataGridView1, "Leading P/E Ratio")), 3)
    End Sub

    <Fact>
    Public Sub OptionModelsUseBlackScholes()
        ' Merton: equity is a call on assets 100 (vol 0.25) struck at debt 80, 5 years, rf 0.03:
        ' 37.993, with N(d1) = 0.8282 giving equity volatility 0.25 x 0.8282 x 100 / 35.
        Dim f As frmValuation = workspace(stock("ABC", "Total Assets=100", "Asset Volatility=0.25", "Face Value of Debt=80", "Debt Maturity=5", _
            "Risk Free Interest Rate=0.03", "Market Price=35", "Equity Volatility=0.5"))
        calculate(f, cmOption)
        Assert.Equal(37.993, CDbl(cell(f.DataGridView1, "Calculated Value")), 2)
        Assert.Equal(0.5916, CDbl(cell(f.DataGridView1, "Implied Volatility of Equity")), 3)
        ' The advanced model finds the asset volatility that gives back the equity volatility.
        calculate(f, cmOption2)
        ' The asset volatility is solved so that the implied equity volatility comes back to the
        ' stock's own 0.5.
        Assert.Equal(0.5, CDbl(cell(f.DataGridView1, "Implied Volatility of Equity")), 3)
        ' MCPM prices a put on 40 struck at 40 x 1.0298^5, 35% volatility, 5 years: 10.7286.
        security("ABC").setField1("ABC=Market Price=40".Split("="c))
        calculate(f, cmMCPM)
        Assert.Equal(10.7286, CDbl(cell(f.DataGridView1, "Put Value")), 2)
        Assert.Equal(0.11687, CDbl(cell(f.DataGridView1, "MCPM Discount Rate")), 4)
    End Sub

    <Fact>
    Public Sub ResidualEarningsReturnIsTheRateThatGivesThePriceOrNA()
        ' Book 20, earnings 3 and 3.3 then +5%, payout 2/3: residual earnings 1, 1.1, 1.155 at
        ' Ke 0.10, continuing at 3% capitalized at 0.08; the price 40 is met at 8.42%.
        Dim f As frmValuation = workspace(stock("ABC", "Market Price=40", "Book Value of Equity=20", "Comprehensive Income 1=3", "Comprehensive Income 2=3.3", _
            "Year 1 Dividend=1", "Years in Stage 1=3", "Stage 1 Growth Rate=0.05", "Stage 2 Growth Rate=0.03", "Annual Dividend=2", "Net Income=3", _
            "Stage 1 Discount Rate=0.10", "Stage 2 Discount Rate=0.08"))
        calculate(f, cmREModel, "1", "1")
        Assert.Equal(40.56, CDbl(cell(f.DataGridView1, "Calculated Value")), 2)
        Assert.Equal(0.0842, CDbl(cell(f.DataGridView1, "Expected Return")), 4)
        security("ABC").setField1("ABC=Market Price=0.01".Split("="c))
        calculate(f, cmREModel, "1", "1")
        ' At a price of 0.01 no rate gives back the price, so the return shows N/A.
        Assert.Equal("N/A", cell(f.DataGridView1, "Expected Return"))
    End Sub

    <Fact>
    Public Sub OneStageResidualIncomeShowsTheGrowthRateItUses()
        Dim f As frmValuation = workspace(stock("ABC", "Market Price=40", "Book Value of Equity=20", "Comprehensive Income 1=3", "Growth Rate=0.04", _
            "Stage 1 Growth Rate=0.09", "Discount Rate=0.09"))
        calculate(f, cmREOneStageModel, "1")
        ' (3 - 0.04 x 20) / (0.09 - 0.04) = 44
        Assert.Equal(0.04, CDbl(cell(f.DataGridView1, "Growth Rate")), 5)
        Assert.Equal(44.0, CDbl(cell(f.DataGridView1, "Calculated Value")), 3)
    End Sub

End Class
