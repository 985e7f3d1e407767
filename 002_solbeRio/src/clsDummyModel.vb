' Provides a base implementation of modValuation.IModelType in which every interface member either
' does nothing or reports False, so a model class can inherit it and override only the Overridable
' members it needs. The rate setters are the exception: they forward to setRate, setRate1 and
' setRate2. The non-interface helper replaceParameter copies one field value from a security into
' the grid.
Option Explicit On

''' <summary>
''' An un-overridden model reports that it needs no rates and has no details, and its calculation
''' and recalculation methods leave the grid untouched.
''' </summary>
Public Class clsDummyModel
    Implements modValuation.IModelType
    Public Overridable Function needsRate1() As Boolean Implements modValuation.IModelType.needsRate1
        Return False
    End Function
    Public Overridable Function needsRate2() As Boolean Implements modValuation.IModelType.needsRate2
        Return False
    End Function
    Public Overridable Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) Implements modValuation.IModelType.reCalcDiv
    End Sub
    Public Overridable Sub checkCalcValue(ByVal lbl As Label, ByVal grd As clsGrdData) Implements modValuation.IModelType.checkCalcValue
    End Sub
    Public Overridable Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) Implements modValuation.IModelType.reCalcGrowthRate
    End Sub
    Public Overridable Sub reCalcGrowthRate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) Implements modValuation.IModelType.reCalcGrowthRate1
    End Sub
    ''' <summary>
    ''' Not part of the interface and not Overridable. It reads strField from the security as a
    ''' Single and passes it to modValuation.setGrid under the same field name, with the color clr.
    ''' </summary>
    Sub replaceParameter(ByVal cSecurity As clsSecurity, ByVal strField As String, ByVal clr As System.Drawing.Color, ByVal grd As clsGrdData)
        Dim fltValue As Single
        fltValue = cSecurity.getValue(strField)
        modValuation.setGrid(strField, fltValue, grd, clr)
    End Sub


    Public Overridable Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) Implements modValuation.IModelType.calculate1
    End Sub
    Public Overridable Sub calculate2(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) Implements modValuation.IModelType.calculate2
    End Sub
    ''' <summary>
    ''' With no Return statement, the function yields the Boolean default, False.
    ''' </summary>
    Public Overridable Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean Implements modValuation.IModelType.setParameters
    End Function
    Public Overridable Function setRateType(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean Implements modValuation.IModelType.setRateType
        Return setRate(cRateType, cSecurity, grd)
    End Function
    Public Overridable Function setRateType1(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean Implements modValuation.IModelType.setRateType1
        Return setRate1(cRateType, cSecurity, grd)
    End Function
    Public Overridable Function setRateType2(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean Implements modValuation.IModelType.setRateType2
        Return setRate2(cRateType, cSecurity, grd)
    End Function
    ''' <summary>
    ''' The Get has no body, so it always returns False, and the Set discards the value. Assignments
    ''' therefore have no effect unless a subclass overrides the property.
    ''' </summary>
    Public Overridable Property steadyState() As Boolean Implements modValuation.IModelType.steadyState
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    Public Overridable Sub writeAdditional(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) Implements modValuation.IModelType.writeAdditional
    End Sub
    Public Overridable Function hasDetails() As Boolean Implements modValuation.IModelType.hasDetails
        Return False
    End Function
    Public Overridable Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String) Implements modValuation.IModelType.showDetails
    End Sub
End Class
