' Partial piece of the valuation window that declares its menu, toolbar and layout controls, plus
' the form-wide state fields the rest of the class reads and writes. The constructor builds the
' controls through InitializeComponent before anything else touches them. Dispose releases the
' designer's component container, then hands off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmValuation
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents fields stay Nothing until InitializeComponent assigns them, and assigning
    ''' a new instance moves every Handles clause over to that new control.
    ''' </summary>
    Friend WithEvents tsCMBXLS As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionCalculatorToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegressionCalculatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenCaptureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents HistoricalDataUtilityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SECViewerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitBottomViewers As System.Windows.Forms.SplitContainer
    Friend WithEvents SECViewersAtBottomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformationBrowserAtBottomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReplaceTextbookWithSECViewerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents EditAllDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CreateNewStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteTemporaryFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextbookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowTextbookToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutofitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangePasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadSequenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so text can be appended to it right away
    ''' without a null check.
    ''' </summary>
    Private loadSequence As String = "" 'just to keep track of the form events

#Region "Global Variables"


    ''' <summary>
    ''' In VB.NET all three names get the trailing As String type; like the other String fields
    ''' without an initializer, they start as Nothing.
    ''' </summary>
    Dim modelSelected, rate1, rate2 As String
    Dim modelTip, rateTip, rateTip1, rateTip2 As String 'for linking keyword to the tooltip stuff
    Dim myDecimal As String


    ''' <summary>
    ''' Plain class fields that default to 0, so a row or column index of 0 cannot be told apart
    ''' from "never set".
    ''' </summary>
    Dim editRow As Integer
    Dim editCol As Integer
    Dim mouseRow As Integer 'so we can know what row to copy to clipboard
    'the strictness flag  - so allow Auto parameter change when dataset opt calc etc
    Dim boolGARRERIAData As Boolean = False
    ''' <summary>
    ''' Starts False and stays False until some code in the class sets it.
    ''' </summary>
    Dim boolDownloadedDataset As Boolean = False ' SWITCH: to see if we can force an update after downloading the dataset
    'viewer handles its own "dispose" function
    Dim v1, v2, v3, v4 As frmViewer
    ''' <summary>
    ''' Starts False alongside v1, which begins as Nothing.
    ''' </summary>
    Dim v1Loaded As Boolean = False
    ''' <summary>
    ''' Starts as Nothing, not an empty string, so a check for an empty string alone misses the
    ''' unset case.
    ''' </summary>
    Dim strFileToDownLoad As String
    'Engine related global vars
    Dim dgData As clsGrdData

#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because every control field is Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form still disposes even if releasing the components
        ' throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone; components is Nothing if the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
