''' <summary>
''' Two-stage model built on clsModelDiv2. It derives free cash flow to equity from cash flow from
''' operations and stores it as the security's imputed Annual Dividend. reCalcGrowthRate adds the
''' stage 2 inputs after the inherited reCalcGrowthRate1, and showDetails passes False to
''' twoStageDetails.
''' </summary>
Public Class clsModelFCF_CF_NOTDR2
    Inherits clsModelDiv2

    Public Overrides Function needsRate2() As Boolean
        Return True
    End Function
    Public Overrides Function hasDetails() As Boolean
        Return True
    End Function
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        Call twoStageDetails(cSecurity, frm, False, strLabel)
    End Sub

    ''' <summary>
    ''' Shows each input in the grid, then computes operations cash flow plus principal change,
    ''' minus capital expenditures, plus after-tax interest. For example, 500 + 50 - 200 + 100 * (1
    ''' - 0.3) = 420, all in Single precision.
    ''' </summary>
    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        ' PURPOSE: reCalcDiv 
        Dim derivedFCFE, interestAdj As Single
        setGrid("Cash Flow from Operations", cSecurity.getValue("Cash Flow from Operations"), grd, inputColor)
        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Interest Expense", cSecurity.getValue("Interest Expense"), grd, inputColor)
        setGrid("Company Tax Rate", cSecurity.getValue("Company Tax Rate"), grd, inputColor)
        interestAdj = cSecurity.getValue("Interest Expense") * (1 - cSecurity.getValue("Company Tax Rate"))
        setGrid("Interest Adjustment", interestAdj, grd, calcColor)

        setGrid("Add Change in Principal Amounts", cSecurity.getValue("Add Change in Principal Amounts"), grd, inputColor)
        derivedFCFE = cSecurity.getValue("Cash Flow from Operations")
        ' In steady state the second stage starts from the raw operations cash flow, before the
        ' adjustments below; otherwise it starts at 0.
        If steadyState = True Then secondStageInitValue = derivedFCFE Else secondStageInitValue = 0

        derivedFCFE = derivedFCFE + cSecurity.getValue("Add Change in Principal Amounts")
        derivedFCFE = derivedFCFE - cSecurity.getValue("Less Capital Expenditures")
        derivedFCFE = derivedFCFE + interestAdj
        setGrid("Derived Free Cash Flow to Equity", derivedFCFE, grd, imputedColor)
        ' The derived figure replaces the Annual Dividend as an imputed value, so the
        ' dividend-based flow of the base class is fed by cash flow instead.
        Call cSecurity.setImputedValue("Annual Dividend", derivedFCFE)
    End Sub
    Public Overrides Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Call MyBase.reCalcGrowthRate1(cSecurity, grd, clearGrid)
        setGrid("Stage 2 Growth Rate", cSecurity.getValue("Stage 2 Growth Rate"), grd, inputColor)
        setGrid("Years in Stage 1", cSecurity.getValue("Years in Stage 1"), grd, inputColor)
    End Sub
End Class
