''' <summary>
''' Adds a second stage to clsModelDivROA1. reCalcGrowthRate runs the base reCalcGrowthRate1 and
''' then writes the Stage 2 Growth Rate and Years in Stage 1 values to the grid. needsRate2 and
''' hasDetails return True, and showDetails calls twoStageDetails with True.
''' </summary>
Public Class clsModelDivROA2
    Inherits clsModelDivROA1

    Public Overrides Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Call MyBase.reCalcGrowthRate1(cSecurity, grd, clearGrid)
        setGrid("Stage 2 Growth Rate", cSecurity.getValue("Stage 2 Growth Rate"), grd, inputColor)
        setGrid("Years in Stage 1", cSecurity.getValue("Years in Stage 1"), grd, inputColor)
    End Sub
    Public Overrides Function needsRate2() As Boolean
        Return True
    End Function
    Public Overrides Function hasDetails() As Boolean
        Return True
    End Function
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        Call twoStageDetails(cSecurity, frm, True, strLabel)
    End Sub
End Class
