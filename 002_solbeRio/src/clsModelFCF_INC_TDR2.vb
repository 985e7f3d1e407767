''' <summary>
''' Two-stage form of clsModelFCF_INC_TDR1. It derives free cash flow to equity from net income,
''' scaling depreciation and reinvestment by the target debt ratio, and stores the result as the
''' imputed Annual Dividend. reCalcGrowthRate adds the stage 2 inputs, and showDetails passes False.
''' </summary>
Public Class clsModelFCF_INC_TDR2
    Inherits clsModelFCF_INC_TDR1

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
    ''' Depreciation and amortization, capital expenditures and working capital change are each
    ''' scaled by (1 - Target Debt Ratio). Other adjustments are added in full, and no principal
    ''' change enters.
    ''' </summary>
    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        ' PURPOSE: reCalcDiv 
        Dim grossCashFlow, TDR, DFCFE As Single
        setGrid("Net Income", cSecurity.getValue("Net Income"), grd, inputColor)
        setGrid("Add Depreciation and Amortization", cSecurity.getValue("Add Depreciation and Amortization"), grd, inputColor)
        setGrid("Other Adjustments", cSecurity.getValue("Other Adjustments"), grd, inputColor)
        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Less Change in Working Capital", cSecurity.getValue("Less Change in Working Capital"), grd, inputColor)

        ' Read once, so the ratio shown in the grid and the one used below are the same value.
        TDR = cSecurity.getValue("Target Debt Ratio")
        setGrid("Target Debt Ratio", TDR, grd, inputColor)

        grossCashFlow = cSecurity.getValue("Net Income")
        ' In steady state the second stage starts from net income before any adjustment; otherwise
        ' it is 0.
        If steadyState = True Then secondStageInitValue = grossCashFlow Else secondStageInitValue = 0

        ' Example with ratio 0.25: 300 + 80*0.75 + 20 = 380 gross cash flow.
        grossCashFlow = grossCashFlow + (cSecurity.getValue("Add Depreciation and Amortization") * (1 - TDR))
        grossCashFlow = grossCashFlow + cSecurity.getValue("Other Adjustments")
        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Less Change in Working Capital", cSecurity.getValue("Less Change in Working Capital"), grd, inputColor)

        ' Continuing the example: 380 - 200*0.75 - 40*0.75 = 380 - 150 - 30 = 200.
        DFCFE = grossCashFlow - (cSecurity.getValue("Less Capital Expenditures") * (1 - TDR))
        DFCFE = DFCFE - (cSecurity.getValue("Less Change in Working Capital") * (1 - TDR))
        setGrid("Derived Free Cash Flow to Equity", DFCFE, grd, imputedColor)
        Call cSecurity.setImputedValue("Annual Dividend", DFCFE)
    End Sub
    Public Overrides Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Call MyBase.reCalcGrowthRate1(cSecurity, grd, clearGrid)
        setGrid("Stage 2 Growth Rate", cSecurity.getValue("Stage 2 Growth Rate"), grd, inputColor)
        setGrid("Years in Stage 1", cSecurity.getValue("Years in Stage 1"), grd, inputColor)
    End Sub
End Class
