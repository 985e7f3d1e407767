Option Explicit On

Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The valuation core shared by the workspace and the models: the model interfaces, the model
''' registry, the grid helpers, the valuation maths, the dataset state and lists, and the research
''' links.
''' </summary>
Partial Public Module modValuation

    Public Interface IModelType
        Property steadyState() As Boolean
        Sub checkCalcValue(ByVal lbl As Label, ByVal grd As clsGrdData)
        Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Sub reCalcGrowthRate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Function needsRate1() As Boolean
        Function needsRate2() As Boolean
        Function hasDetails() As Boolean
        Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Sub calculate2(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        Sub writeAdditional(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Function setRateType(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean
        Function setRateType1(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean
        Function setRateType2(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean
    End Interface

    Public Interface IOptionAnalytics
        Property optionType() As Integer
        Property optionStyle() As Integer
        Property strikePrice() As Single
        Property volatility() As Single
        Property riskFree() As Single
        Property maturity() As Single
        Property divYld() As Single
        Property underlyingPrice() As Single
        Property optionPrice() As Single
        Property maturityDate() As Date
        Property baseDate() As Date
        Sub calculateGreeks()
        Function delta() As Single
        Function gamma() As Single
        Function theta() As Single
        Function vega() As Single
        Sub initialize(ByVal n As Integer)
        Function price() As Single
        Function impVolCalculator(ByVal nIterations As Integer, ByVal tolerance As Single) As Single
    End Interface

#Region "Model registry"

    ''' <summary>
    ''' One model per key of addModels (index = the key's number). A Nothing entry marks a key
    ''' with no model (cmD1), which the workspace reports as not yet implemented.
    ''' </summary>
    Public vModels(nModelTypes) As IModelType

    ''' <summary>
    ''' Fills vModels from the addModels keys; the steady-state keys get a second instance of
    ''' their two-stage class with steadyState set.
    ''' </summary>
    Public Sub initialize()
        ReDim vModels(nModelTypes)
        vModels(cmDiv1) = New clsModelDiv1
        vModels(cmDiv2) = New clsModelDiv2
        vModels(cmDivEarnings1) = New clsModelDivEarnings1
        vModels(cmDivEarnings2) = New clsModelDivEarnings2
        vModels(cmDivROE1) = New clsModelDivROE1
        vModels(cmDivROE2) = New clsModelDivROE2
        vModels(cmFCFE1) = New clsModelFCFE1
        vModels(cmFCFE2) = New clsModelFCFE2
        vModels(cmFCF1) = New clsModelFCF1
        vModels(cmFCF2) = New clsModelFCF2
        vModels(cmFCF_INC_TDR1) = New clsModelFCF_INC_TDR1
        vModels(cmFCF_INC_NoTDR1) = New clsModelFCF_INC_NoTDR1
        vModels(cmFCF_INC_TDR2) = New clsModelFCF_INC_TDR2
        vModels(cmFCF_INC_TDR2_SS) = New clsModelFCF_INC_TDR2 With {.steadyState = True}
        vModels(cmFCF_INC_NoTDR2) = New clsModelFCF_INC_NoTDR2
        vModels(cmFCF_INC_NoTDR2_SS) = New clsModelFCF_INC_NoTDR2 With {.steadyState = True}
        vModels(cmFCF_CF_TDR1) = New clsModelFCF_CF_TDR1
        vModels(cmFCF_CF_NoTDR1) = New clsModelFCF_CF_NOTDR1
        vModels(cmFCF_CF_NoTDR2) = New clsModelFCF_CF_NOTDR2
        vModels(cmFCF_CF_NoTDR2_SS) = New clsModelFCF_CF_NOTDR2 With {.steadyState = True}
        vModels(cmFCF_CF_TDR2) = New clsModelFCF_CF_TDR2
        vModels(cmFCF_CF_TDR2_SS) = New clsModelFCF_CF_TDR2 With {.steadyState = True}
        vModels(cmDivROEFund1) = New clsModelDivROEFund1
        vModels(cmDivROEFund2) = New clsModelDivROEFund2
        vModels(cmDivROA1) = New clsModelDivROA1
        vModels(cmDivROA2) = New clsModelDivROA2
        vModels(cmDivROAFund1) = New clsModelDivROAFund1
        vModels(cmDivROAFund2) = New clsModelDivROAFund2
        vModels(cmDivDupont1) = New clsModelDivDupont1
        vModels(cmDivDupont2) = New clsModelDivDupont2
        vModels(cmDivDupontFund1) = New clsModelDivDupontFund1
        vModels(cmDivDupontFund2) = New clsModelDivDupontFund2
        vModels(cmOption) = New clsMertonModel
        vModels(cmAltman) = New clsAltmanModel
        vModels(cmREModel) = New clsREModel
        vModels(cmEGModel) = New clsEGModel
        vModels(cmRatio_ROEDupont) = New clsROEDupont
        vModels(cmRatio_ROEDupontBurden) = New clsROEDupontBurden
        vModels(cmRatio_ProfitRatio) = New clsROEProfitRatio
        vModels(cmRatio_AssetTurn_Liquidity) = New clsAssetTurnLiq
        vModels(cmRatio_AssetTurn_WorkCap) = New clsAssetTurnWorkCap
        vModels(cmRatio_AssetTurn_OperLev) = New clsAssetTurnOperLev
        vModels(cmRatio_FinLev_DebtRatio) = New clsFinLevDebtRatio
        vModels(cmRatio_FinLev_FinLev) = New clsFinLevFinLev
        vModels(cmRatio_TotalLeverage) = New clsTotalLev
        vModels(cmPERatio) = New clsPERatios
        vModels(cmPSales) = New clsPSales
        vModels(cmPBook) = New clsPBook
        vModels(cmPBook1) = New clsPBook1
        vModels(cmPBook3) = New clsPBook3
        vModels(cmPBook4) = New clsPBook4
        vModels(cmPCash) = New clsPCash
        vModels(cmOption2) = New clsMerton2
        vModels(cmCAPM) = New clsCAPM
        vModels(cmMCPM) = New clsMCPM
        vModels(cmGROE) = New clsGROE
        vModels(cmEQ) = New clsEarnQuality
        vModels(cmREOneStageModel) = New clsREOneStageModel
        vModels(cmCAssets) = New clsCommonSizeAssets
        vModels(cmCSales) = New clsCommonSizeSales
        vModels(cmCPrice) = New clsCommonSizePrice
        vModels(cmBusSummary) = New clsBusSummary
        vModels(cmPriceSummary) = New clsPSummary
        vModels(cmCOperInc) = New clsCommonSizeOperInc
    End Sub

#End Region

#Region "Grid"

    ''' <summary>
    ''' Cell colours by kind: a dataset or heading value, an entered input, a value derived from
    ''' the inputs, and a model's result.
    ''' </summary>
    Public ReadOnly rawColor As Color = Color.White
    Public ReadOnly inputColor As Color = Color.PaleGreen
    Public ReadOnly imputedColor As Color = Color.Wheat
    Public ReadOnly calcColor As Color = Color.LightSkyBlue

    ''' <summary>
    ''' Row label to security field, for rows whose label is not the field's own name
    ''' ("Less COGS" shows "Cost of Goods Sold").
    ''' </summary>
    Private gridFieldKeys As New Dictionary(Of String, String)

    ''' <summary>
    ''' Starts a new set of rows, gives the grid its three columns (label, value, raw value) and
    ''' writes the header rows: the period and filing dates, and the market price when
    ''' showPrice is set (the common-size models show percentages and leave it out).
    ''' </summary>
    Public Sub initializeGrid(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal showPrice As Boolean)
        grd.rows = New List(Of clsGrdRow)
        If grd.dg IsNot Nothing Then
            If grd.dg.ColumnCount <> 3 Then
                grd.dg.Columns.Clear()
                grd.dg.Columns.Add("0", "")
                grd.dg.Columns.Add("1", "")
                grd.dg.Columns.Add("2", "")
                disableSorting(grd.dg)
            End If
            grd.dg.Columns(0).HeaderText = cSecurity.secName
            grd.dg.Columns(1).HeaderText = "Value"
            grd.dg.Columns(2).HeaderText = "Raw Value"
        End If
        setGrid("Period Ending", cSecurity.getPeriodDate, grd, rawColor)
        setGrid("SEC Filing Date", cSecurity.getFilingDate, grd, rawColor)
        If showPrice Then setGrid("Market Price", cSecurity.getValue("Market Price"), grd, inputColor)
    End Sub

    ''' <summary>
    ''' Writes the value in the first row labelled fieldName, or appends a row. Numbers are
    ''' formatted as setGridDividend does; text (such as "N/A") is written as given.
    ''' </summary>
    Public Sub setGrid(ByVal fieldName As String, ByVal value As Object, ByVal grd As clsGrdData, ByVal clr As Color, Optional ByVal fieldKey As String = "")
        Dim r As clsGrdRow = Nothing
        If fieldKey <> "" Then gridFieldKeys(fieldName) = fieldKey
        If TypeOf value Is String Then
        ElseIf Math.Abs(CDbl(value)) > 100 Then
            value = FormatNumber(value, 2)
        ElseIf Math.Abs(CDbl(value)) > 25 Then
            value = FormatNumber(value, 3)
        Else
            value = FormatNumber(value, 5)
        End If
        If grd.rows Is Nothing Then grd.rows = New List(Of clsGrdRow)
        For Each row As clsGrdRow In grd.rows
            If row.cells(0).value = fieldName Then
                r = row
                Exit For
            End If
        Next
        If r Is Nothing Then
            r = New clsGrdRow
            r.cells(0).value = fieldName
            grd.rows.Add(r)
        End If
        r.cells(1).value = value
        r.cells(1).style.backColor = clr
    End Sub

    ''' <summary>
    ''' numerator / denominator * multiplier (100 gives a percentage), or "N/A" for a zero
    ''' denominator.
    ''' </summary>
    Public Sub setGridRatio(ByVal fieldName As String, ByVal numerator As Single, ByVal denominator As Single, ByVal grd As clsGrdData, ByVal clr As Color, ByVal multiplier As Single)
        If denominator = 0 Then
            setGrid(fieldName, "N/A", grd, clr)
        Else
            setGrid(fieldName, numerator / denominator * multiplier, grd, clr)
        End If
    End Sub

    ''' <summary>
    ''' The value shown in the first row labelled fieldName; "" when there is no such row.
    ''' </summary>
    Public Function getGridValue(ByVal fieldName As String, ByVal grd As clsGrdData) As String
        If grd.rows Is Nothing Then Return ""
        For Each r As clsGrdRow In grd.rows
            If r.cells(0).value = fieldName Then Return CStr(r.cells(1).value)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Writes, beside each row whose field came from the dataset as a raw figure, that figure
    ''' (before division by its denominator) in the third column.
    ''' </summary>
    Public Sub showRawValues(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim field As String
        If grd.rows Is Nothing Then Exit Sub
        For Each r As clsGrdRow In grd.rows
            field = CStr(r.cells(0).value)
            If gridFieldKeys.ContainsKey(field) Then field = gridFieldKeys(field)
            If cSecurity.hasRawValue(field) Then
                r.cells(2).value = FormatNumber(cSecurity.getRawValue(field), 2)
                r.cells(2).style.backColor = rawColor
            End If
        Next
    End Sub

    Public Sub disableSorting(ByVal dg As DataGridView)
        For Each c As DataGridViewColumn In dg.Columns
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    Public WriteOnly Property gridText(ByVal dg As DataGridView, ByVal row As Integer, ByVal col As Integer) As String
        Set(ByVal value As String)
            dg.Item(col, row).Value = value
        End Set
    End Property

#End Region

#Region "Valuation maths"

    ''' <summary>
    ''' Gordon growth value D0(1+g)/(k-g). With k below g the value is negative, which the
    ''' workspace flags in red.
    ''' </summary>
    Public Function oneStage(ByVal D0 As Single, ByVal g As Single, ByVal k As Single) As Single
        Return oneStagePV(D0, g, k, 1)
    End Function

    ''' <summary>
    ''' The discount rate at which the one-stage value equals price; n is the year of the first
    ''' dividend (1 = a year from now). -999 when there is none (no price, no positive dividend).
    ''' </summary>
    Public Function oneStageER(ByVal price As Single, ByVal n As Integer, ByVal D0 As Single, ByVal g As Single) As Single
        Return solveRate(Function(k As Double) oneStagePV(D0, g, k, n) - price, g + 0.000001, g + 10)
    End Function

    ''' <summary>
    ''' The growth rate at which the one-stage value at rate k equals price, or -999.
    ''' </summary>
    Public Function oneStageEG(ByVal price As Single, ByVal n As Integer, ByVal D0 As Single, ByVal k As Single) As Single
        Return solveRate(Function(g As Double) oneStagePV(D0, g, k, n) - price, -0.99, k - 0.000001)
    End Function

    Private Function oneStagePV(ByVal D0 As Double, ByVal g As Double, ByVal k As Double, ByVal n As Integer) As Double
        Return D0 * (1 + g) / (k - g) / (1 + k) ^ (n - 1)
    End Function

    ''' <summary>
    ''' Two-stage value: the dividends D0(1+g1)^t of years 1 to years discounted at k1, plus the
    ''' stage 2 perpetuity (growing at g2, capitalized at k2) discounted back at k1. The steady
    ''' state models pass the current earnings (or operating cash flow) as secondStageInitValue:
    ''' stage 2 then starts from those, grown through stage 1, instead of from the dividend.
    ''' </summary>
    Public Function twoStage(ByVal D0 As Single, ByVal g1 As Single, ByVal k1 As Single, ByVal years As Integer, ByVal g2 As Single, ByVal k2 As Single, ByVal secondStageInitValue As Single) As Single
        lastSecondStageInit = secondStageInitValue
        Return twoStagePV(D0, g1, k1, years, g2, k2, secondStageInitValue, 1)
    End Function

    ''' <summary>
    ''' The single rate (both stages) at which the two-stage value equals price, or -999.
    ''' </summary>
    Public Function twoStageER(ByVal price As Single, ByVal n As Integer, ByVal D0 As Single, ByVal g1 As Single, ByVal years As Integer, ByVal g2 As Single, ByVal secondStageInitValue As Single) As Single
        Return solveRate(Function(k As Double) twoStagePV(D0, g1, k, years, g2, k, secondStageInitValue, n) - price, g2 + 0.000001, g2 + 10)
    End Function

    ''' <summary>
    ''' The single growth rate (both stages) at which the two-stage value equals price, or -999.
    ''' </summary>
    Public Function twoStageEG(ByVal price As Single, ByVal n As Integer, ByVal D0 As Single, ByVal k1 As Single, ByVal years As Integer, ByVal k2 As Single, ByVal secondStageInitValue As Single) As Single
        Return solveRate(Function(g As Double) twoStagePV(D0, g, k1, years, g, k2, secondStageInitValue, n) - price, -0.99, k2 - 0.000001)
    End Function

    ''' <summary>
    ''' The last secondStageInitValue that twoStage valued with, for twoStageDetails.
    ''' </summary>
    Private lastSecondStageInit As Single

    Private Function twoStagePV(ByVal D0 As Double, ByVal g1 As Double, ByVal k1 As Double, ByVal years As Integer, ByVal g2 As Double, ByVal k2 As Double, ByVal init As Double, ByVal n As Integer) As Double
        Dim pv As Double = 0
        For t As Integer = 1 To years
            pv += D0 * (1 + g1) ^ t / (1 + k1) ^ t
        Next
        pv += stageTwoValue(D0, g1, years, g2, k2, init) / (1 + k1) ^ years
        Return pv / (1 + k1) ^ (n - 1)
    End Function

    ''' <summary>
    ''' The stage 2 perpetuity at the end of stage 1: init (D0 when 0) grown through stage 1, then
    ''' growing at g2 and capitalized at k2.
    ''' </summary>
    Private Function stageTwoValue(ByVal D0 As Double, ByVal g1 As Double, ByVal years As Integer, ByVal g2 As Double, ByVal k2 As Double, ByVal init As Double) As Double
        Return If(init = 0, D0, init) * (1 + g1) ^ years * (1 + g2) / (k2 - g2)
    End Function

    ''' <summary>
    ''' Residual earnings implied return: the rate at which the stage 1 residual earnings re(1..y1)
    ''' and their continuing value (growing at g2) are worth the premium of price over book.
    ''' Like the AEG model's search, it keeps the residual earnings computed at the stage 1 rate
    ''' (which already carry g1). -999 when no rate gives the premium.
    ''' </summary>
    Public Function twoStageModelER(ByVal re() As Single, ByVal y1 As Integer, ByVal g1 As Single, ByVal g2 As Single, ByVal premium As Single) As Single
        Return solveRate(Function(k As Double)
                             Dim pv As Double = re(y1) * (1 + g2) / (k - g2) / (1 + k) ^ y1
                             For i As Integer = 1 To y1
                                 pv += re(i) / (1 + k) ^ i
                             Next
                             Return pv - premium
                         End Function, g2 + 0.000001, g2 + 10)
    End Function

    ''' <summary>
    ''' Bisection for the root of f between lo and hi; -999 when f has the same sign at both
    ''' ends, so that no root is bracketed.
    ''' </summary>
    Private Function solveRate(ByVal f As Func(Of Double, Double), ByVal lo As Double, ByVal hi As Double) As Single
        Dim fLo As Double = f(lo), fHi As Double = f(hi), mid As Double
        If Double.IsNaN(fLo) Or Double.IsNaN(fHi) Or fLo * fHi > 0 Then Return -999
        For i As Integer = 1 To 200
            mid = (lo + hi) / 2
            If f(mid) * fLo > 0 Then
                lo = mid
                fLo = f(mid)
            Else
                hi = mid
            End If
            If hi - lo < 0.0000000001 Then Exit For
        Next
        Return (lo + hi) / 2
    End Function

    ''' <summary>
    ''' Black-Scholes price of a call (putFlag 0) or put (putFlag 1) on S with volatility vol,
    ''' dividend yield q and rate r, strike K, T years, through clsBSOP.
    ''' </summary>
    Public Function BSOP(ByVal S As Single, ByVal vol As Single, ByVal q As Single, ByVal r As Single, ByVal K As Single, ByVal T As Single, ByVal putFlag As Integer) As Single
        Return newBSOP(S, vol, q, r, K, T, putFlag).price()
    End Function

    ''' <summary>
    ''' The option's delta e^(-qT)(N(d1) - putFlag): N(d1) for a call with no dividend yield.
    ''' </summary>
    Public Function BSOP_delta(ByVal S As Single, ByVal vol As Single, ByVal q As Single, ByVal r As Single, ByVal K As Single, ByVal T As Single, ByVal putFlag As Integer) As Single
        Return newBSOP(S, vol, q, r, K, T, putFlag).delta()
    End Function

    Private Function newBSOP(ByVal S As Single, ByVal vol As Single, ByVal q As Single, ByVal r As Single, ByVal K As Single, ByVal T As Single, ByVal putFlag As Integer) As clsBSOP
        Dim op As New clsBSOP
        op.optionType = If(putFlag = 1, op.typePut, op.typeCall)
        op.underlyingPrice = S
        op.volatility = vol
        op.divYld = q
        op.riskFree = r
        op.strikePrice = K
        op.maturity = T
        Return op
    End Function

#End Region

#Region "Discount rates"

    ''' <summary>
    ''' The discount rate choices of the rate trees (keys of frmValuation's tvDisc1/tvDisc2): each
    ''' writes its inputs and the rate on the grid and sets the imputed "Discount Rate" (setRate),
    ''' "Stage 1 Discount Rate" (setRate1) or "Stage 2 Discount Rate" (setRate2). False for a key
    ''' that is not a rate (the tree's root) or a rate that can't be had.
    ''' </summary>
    Public Function setRate(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean
        Return setStageRate("", cRateType, cSecurity, grd)
    End Function
    Public Function setRate1(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean
        Return setStageRate("Stage 1 ", cRateType, cSecurity, grd)
    End Function
    Public Function setRate2(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean
        Return setStageRate("Stage 2 ", cRateType, cSecurity, grd)
    End Function

    ''' <summary>
    ''' 1 user defined, 2 CAPM, 5 CAPM with Blume's adjusted beta (0.67 beta + 0.33), 3 CAPM with
    ''' beta 1, 4 MCPM (as clsMCPM computes it). The inputs are the security's fields under the
    ''' stage's prefix ("Stage 1 Beta"...).
    ''' </summary>
    Private Function setStageRate(ByVal prefix As String, ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean
        Dim rate, beta As Single
        Select Case cRateType
            Case "1"
                rate = cSecurity.getValue(prefix & "Discount Rate")
                setGrid(prefix & "Discount Rate", rate, grd, inputColor)
            Case "2", "3", "5"
                setGrid(prefix & "Risk Free Rate", cSecurity.getValue(prefix & "Risk Free Rate"), grd, inputColor)
                beta = 1
                If cRateType <> "3" Then
                    beta = cSecurity.getValue(prefix & "Beta")
                    setGrid(prefix & "Beta", beta, grd, inputColor)
                End If
                If cRateType = "5" Then
                    beta = 0.67 * beta + 0.33
                    setGrid(prefix & "Blume Adjusted Beta", beta, grd, imputedColor)
                End If
                setGrid(prefix & "Equity Premium", cSecurity.getValue(prefix & "Equity Premium"), grd, inputColor)
                rate = cSecurity.getValue(prefix & "Risk Free Rate") + beta * cSecurity.getValue(prefix & "Equity Premium")
            Case "4"
                Dim price As Single = cSecurity.getValue("Market Price")
                Dim divYld As Single = cSecurity.getValue(prefix & "Dividend Yield")
                Dim bondYld As Single = cSecurity.getValue(prefix & "Bond Yield")
                Dim bondMat As Single = cSecurity.getValue(prefix & "Bond Maturity")
                Dim vol As Single = cSecurity.getValue(prefix & "Volatility")
                setGrid(prefix & "Dividend Yield", divYld, grd, inputColor)
                setGrid(prefix & "Bond Yield", bondYld, grd, inputColor)
                setGrid(prefix & "Bond Maturity", bondMat, grd, inputColor)
                setGrid(prefix & "Volatility", vol, grd, inputColor)
                ' The put struck at the forward breakeven price, as a share of price, spread over
                ' the bond's annuity factor and added to the bond yield.
                Dim annuity As Single = 1 / bondYld - 1 / (bondYld * (1 + bondYld) ^ bondMat)
                If price <= 0 Or Not annuity > 0 Then
                    setGrid(prefix & "Discount Rate", "N/A", grd, imputedColor)
                    Return False
                End If
                Dim breakeven As Single = price * (1 + Math.Max(bondYld - divYld, 0)) ^ bondMat
                rate = BSOP(price, vol, divYld, bondYld, breakeven, bondMat, 1) / price / annuity + bondYld
            Case Else
                Return False
        End Select
        If cRateType <> "1" Then setGrid(prefix & "Discount Rate", rate, grd, imputedColor)
        cSecurity.setImputedValue(prefix & "Discount Rate", rate)
        Return True
    End Function

#End Region

#Region "Details"

    ''' <summary>
    ''' The working of a one-stage value in the details window: the cash flow (the dividend, or
    ''' the free cash flow to equity when dividend is False), its growth and discount rates, the
    ''' value and the implied return and growth at the market price.
    ''' </summary>
    Public Sub oneStageDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal dividend As Boolean, ByVal strLabel As String)
        Dim cf As String = If(dividend, "Dividend", "Free Cash Flow to Equity")
        Dim d0 As Single = cSecurity.getImputedValue("Annual Dividend")
        Dim g As Single = cSecurity.getImputedValue("Growth Rate")
        Dim k As Single = cSecurity.getImputedValue("Discount Rate")
        Dim price As Single = cSecurity.getImputedValue("Market Price")
        showDetailRows(cSecurity, frm, strLabel, _
            New String() {"", "Current " & cf & " (D0)", "Growth Rate (g)", "Discount Rate (k)", "Next Year " & cf & " D1 = D0(1+g)", "k - g", "Intrinsic Value = D1/(k-g)", "Stock Price", "Implied Expected Return", "Implied Growth Rate"}, _
            New Single() {0, d0, g, k, d0 * (1 + g), k - g, oneStage(d0, g, k), price, oneStageER(price, 1, d0, g), oneStageEG(price, 1, d0, k)})
    End Sub

    ''' <summary>
    ''' The working of a two-stage value, year by year: the stage 1 cash flows with their present
    ''' values at the stage 1 rate, then the stage 2 value at the end of stage 1 and its present
    ''' value.
    ''' </summary>
    Public Sub twoStageDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal dividend As Boolean, ByVal strLabel As String)
        Dim cf As String = If(dividend, "Dividend", "Free Cash Flow to Equity")
        Dim d0 As Single = cSecurity.getImputedValue("Annual Dividend")
        Dim g1 As Single = cSecurity.getImputedValue("Stage 1 Growth Rate")
        Dim k1 As Single = cSecurity.getImputedValue("Stage 1 Discount Rate")
        Dim g2 As Single = cSecurity.getImputedValue("Stage 2 Growth Rate")
        Dim k2 As Single = cSecurity.getImputedValue("Stage 2 Discount Rate")
        Dim years As Integer = cSecurity.getValue("Years in Stage 1")
        Dim price As Single = cSecurity.getValue("Market Price")
        Dim init As Single = lastSecondStageInit
        Dim labels As New List(Of String)(New String() {"", "Current " & cf & " (D0)", "Stage 1 Growth Rate", "Stage 1 Discount Rate"})
        Dim values As New List(Of Single)(New Single() {0, d0, g1, k1})
        For t As Integer = 1 To years
            labels.Add("Year " & t & " " & cf)
            values.Add(d0 * (1 + g1) ^ t)
        Next
        Dim tv As Single = stageTwoValue(d0, g1, years, g2, k2, init)
        labels.AddRange(New String() {"Stage 2 Growth Rate", "Stage 2 Discount Rate", "Stage 2 Value at Year " & years, "Present Value of Stage 2", "Intrinsic Value", "Stock Price", "Implied Expected Return", "Implied Growth Rate"})
        values.AddRange(New Single() {g2, k2, tv, tv / (1 + k1) ^ years, twoStage(d0, g1, k1, years, g2, k2, init), price, _
                        twoStageER(price, 1, d0, g1, years, g2, init), twoStageEG(price, 1, d0, k1, years, k2, init)})
        showDetailRows(cSecurity, frm, strLabel, labels.ToArray, values.ToArray)
        frm.DataGrid1.Columns.Add("2", "Present Value")
        For t As Integer = 1 To years
            gridText(frm.DataGrid1, 3 + t, 2) = FormatNumber(d0 * (1 + g1) ^ t / (1 + k1) ^ t, 4)
        Next
        frm.DataGrid1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Fills the details grid with one label and value a row (row 0 is left blank, as in the
    ''' residual income details); -999 (no answer) shows as N/A.
    ''' </summary>
    Private Sub showDetailRows(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String, ByVal labels() As String, ByVal values() As Single)
        frm.Text = strLabel
        With frm.DataGrid1
            .Columns.Clear()
            .Columns.Add("0", cSecurity.secName)
            .Columns.Add("1", "")
            .Rows.Add(labels.Length)
        End With
        disableSorting(frm.DataGrid1)
        For i As Integer = 1 To labels.Length - 1
            gridText(frm.DataGrid1, i, 0) = labels(i)
            gridText(frm.DataGrid1, i, 1) = If(values(i) <= -998, "N/A", FormatNumber(values(i), 4))
        Next
        frm.DataGrid1.AutoResizeColumns()
    End Sub

#End Region

End Module
