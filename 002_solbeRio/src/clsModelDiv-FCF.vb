''' <summary>
''' Dividend model based on FCF
''' </summary>
''' <remarks></remarks>
Public Class clsModelFCF_INC_TDR1
    Inherits clsModelDiv1

    ''' <summary>
    ''' Calculate the values for an FCF model.
    ''' </summary>
    ''' <param name="cSecurity">Current Security</param>
    ''' <param name="grd">Grid for current security</param>
    ''' <param name="clearGrid">If true, start with a clear grid</param>
    ''' <remarks>Assumes cSecurity.setDetailData has bee called</remarks>
    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Dim grossCashFlow As Single
        Dim freeCashFlow As Single

        setGrid("Net Income", cSecurity.getValue("Net Income"), grd, inputColor)
        setGrid("Add Depreciation and Amortization", cSecurity.getValue("Add Depreciation and Amortization"), _
                grd, inputColor)
        setGrid("Other Adjustments", cSecurity.getValue("Other Adjustments"), grd, inputColor)
        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Less Change in Working Capital", cSecurity.getValue("Less Change in Working Capital"), grd, inputColor)

        Dim DR As Single

        ' DR is used as a fraction in (1 - DR), so 0.25 keeps 75% of each scaled term. A ratio
        ' entered as 25 would flip the sign of those terms.
        DR = cSecurity.getValue("Target Debt Ratio")
        setGrid("Target Debt Ratio", DR, grd, inputColor)

        ' grossCashFlow = Net Income + D&A*(1-DR) + Other Adjustments.
        grossCashFlow = cSecurity.getValue("Net Income")
        grossCashFlow += cSecurity.getValue("Add Depreciation and Amortization") * ((1 - DR))
        ' Other Adjustments is added in full. Only D&A, capex and working capital are scaled by (1
        ' - DR).
        grossCashFlow += cSecurity.getValue("Other Adjustments")

        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Less Change in Working Capital", cSecurity.getValue("Less Change in Working Capital"), grd, inputColor)

        ' Free cash flow to equity = Net Income + D&A*(1-DR) + Other Adjustments - Capex*(1-DR) -
        ' Change in Working Capital*(1-DR). For example, with DR 0.25: 100 + 20*0.75 + 5 - 40*0.75
        ' - 10*0.75 = 82.5.
        freeCashFlow = grossCashFlow
        ' The "Less" rows hold positive amounts and are subtracted here.
        freeCashFlow -= cSecurity.getValue("Less Capital Expenditures") * (1 - DR)
        freeCashFlow -= cSecurity.getValue("Less Change in Working Capital") * (1 - DR)

        ' imputedColor marks the derived figure apart from inputColor inputs and calcColor
        ' intermediates.
        setGrid("Derived Free Cash Flow to Equity", freeCashFlow, grd, imputedColor)
        ' The derived value becomes the annual dividend as it is, and a negative result is not
        ' clamped.
        cSecurity.setImputedValue("Annual Dividend", freeCashFlow)
    End Sub

    ''' <summary>
    ''' Show the section(s) of the form that apply to this mode.  each subclass should supply a routine to
    ''' hide/show its details.
    ''' </summary>
    ''' <param name="cSecurity"></param>
    ''' <param name="frm"></param>
    ''' <param name="strLabel">Text for label above the form(s) showing details</param>
    ''' <remarks></remarks>
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        ' All three FCF models share the one-stage detail layout with the same arguments.
        oneStageDetails(cSecurity, frm, False, strLabel)
    End Sub
End Class

''' <summary>
''' Free Cash Flow model
''' </summary>
''' <remarks></remarks>
Public Class clsModelFCF_CF_TDR1
    Inherits clsModelDiv1
    ''' <summary>
    ''' Calculate the values for an FCF model.
    ''' </summary>
    ''' <param name="cSecurity">Current Security</param>
    ''' <param name="grd">Grid for current security</param>
    ''' <param name="clearGrid">If true, start with a clear grid</param>
    ''' <remarks>Assumes cSecurity.setDetailData has bee called</remarks>
    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        ' CF Model
        Dim interestAdj As Single
        Dim freeCashFlow As Single

        setGrid("Cash Flow from Operations", cSecurity.getValue("Cash Flow from Operations"), grd, inputColor)
        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Interest Expense", cSecurity.getValue("Interest Expense"), grd, inputColor)
        setGrid("Company Tax Rate", cSecurity.getValue("Company Tax Rate"), grd, inputColor)

        ' After-tax interest, for example 10 * (1 - 0.3) = 7. The tax rate is a fraction, like DR.
        interestAdj = cSecurity.getValue("Interest Expense") * (1 - cSecurity.getValue("Company Tax Rate"))
        setGrid("Interest Adjustment", interestAdj, grd, calcColor)

        Dim DR As Single
        Dim netIncome As Single

        setGrid("Target Debt Ratio", cSecurity.getValue("Target Debt Ratio"), grd, inputColor)
        DR = cSecurity.getValue("Target Debt Ratio")

        ' FCFE = CFO - Capex*(1-DR) + interest adjustment, for example 150 - 40*0.75 + 7 = 127.
        ' Operating cash flow itself is not scaled by DR.
        netIncome = cSecurity.getValue("Cash Flow from Operations")
        netIncome -= cSecurity.getValue("Less Capital Expenditures") * (1 - DR)
        netIncome += interestAdj

        ' No further terms are applied, because netIncome already holds the whole result.
        freeCashFlow = netIncome

        setGrid("Derived Free Cash Flow to Equity", freeCashFlow, grd, imputedColor)
        cSecurity.setImputedValue("Annual Dividend", freeCashFlow)
    End Sub
    ''' <summary>
    ''' Show the section(s) of the form that apply to this mode.  each subclass should supply a routine to
    ''' hide/show its details.
    ''' </summary>
    ''' <param name="cSecurity"></param>
    ''' <param name="frm"></param>
    ''' <param name="strLabel">Text for label above the form(s) showing details</param>
    ''' <remarks></remarks>
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        oneStageDetails(cSecurity, frm, False, strLabel)
    End Sub
End Class


''' <summary>
''' Calculates FCF as C-Flow + prin - capex + interest adjustment
''' </summary>
''' <remarks></remarks>
Public Class clsModelFCF_CF_NOTDR1
    Inherits clsModelDiv1


    ''' <summary>
    ''' Calculate the values for an FCF model.
    ''' </summary>
    ''' <param name="cSecurity">Current Security</param>
    ''' <param name="grd">Grid for current security</param>
    ''' <param name="clearGrid">If true, start with a clear grid</param>
    ''' <remarks>Assumes cSecurity.setDetailData has bee called</remarks>
    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        ' CF Model
        Dim interestAdj As Single
        Dim freeCashFlow As Single

        setGrid("Cash Flow from Operations", cSecurity.getValue("Cash Flow from Operations"), grd, inputColor)
        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Interest Expense", cSecurity.getValue("Interest Expense"), grd, inputColor)
        setGrid("Company Tax Rate", cSecurity.getValue("Company Tax Rate"), grd, inputColor)

        interestAdj = cSecurity.getValue("Interest Expense") * (1 - cSecurity.getValue("Company Tax Rate"))
        setGrid("Interest Adjustment", interestAdj, grd, calcColor)

        setGrid("Add Change in Principal Amounts", cSecurity.getValue("Add Change in Principal Amounts"), grd, inputColor)

        ' FCFE = CFO + principal change - Capex + interest adjustment, with no debt-ratio scaling.
        ' For example, 150 + 20 - 40 + 7 = 137.
        freeCashFlow = cSecurity.getValue("Cash Flow from Operations")
        freeCashFlow += cSecurity.getValue("Add Change in Principal Amounts")
        ' Capex is entered as a positive amount and subtracted, as in the other two models.
        freeCashFlow -= cSecurity.getValue("Less Capital Expenditures")
        freeCashFlow += interestAdj

        setGrid("Derived Free Cash Flow to Equity", freeCashFlow, grd, imputedColor)
        ' Same dividend rule as the other FCF models: the derived value is stored unchanged.
        cSecurity.setImputedValue("Annual Dividend", freeCashFlow)
    End Sub
    ''' <summary>
    ''' Show the section(s) of the form that apply to this mode.  each subclass should supply a routine to
    ''' hide/show its details.
    ''' </summary>
    ''' <param name="cSecurity"></param>
    ''' <param name="frm"></param>
    ''' <param name="strLabel">Text for label above the form(s) showing details</param>
    ''' <remarks></remarks>
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        oneStageDetails(cSecurity, frm, False, strLabel)
    End Sub
End Class
