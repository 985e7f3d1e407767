<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSecurity
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSecurity))
        Me.dg1 = New System.Windows.Forms.DataGridView
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbPageTable = New System.Windows.Forms.TabPage
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.lblStatus = New System.Windows.Forms.Label
        Me.chkTickers = New System.Windows.Forms.CheckBox
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.cmbAverage = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnDeciles = New System.Windows.Forms.Button
        Me.tbPageChart = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnPlot = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbWhatToPlot = New System.Windows.Forms.ComboBox
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.tbComparisons = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.btnPlotCompare = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbCompareBy = New System.Windows.Forms.ComboBox
        Me.btnCompare = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbCompare = New System.Windows.Forms.ComboBox
        Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.dgCompare = New System.Windows.Forms.DataGridView
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.scrMarker = New System.Windows.Forms.HScrollBar
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbFieldY = New System.Windows.Forms.ComboBox
        Me.btnPlotXY = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbFieldX = New System.Windows.Forms.ComboBox
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.Chart3 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.Chart4 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopySelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveOutliersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.wpct0 = New System.Windows.Forms.ToolStripMenuItem
        Me.wpct01 = New System.Windows.Forms.ToolStripMenuItem
        Me.wpct025 = New System.Windows.Forms.ToolStripMenuItem
        Me.wpct05 = New System.Windows.Forms.ToolStripMenuItem
        Me.wpct1 = New System.Windows.Forms.ToolStripMenuItem
        Me.wpct25 = New System.Windows.Forms.ToolStripMenuItem
        Me.wpct5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.FreezeStockNameColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FreezeFirst4ColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResizeColumnWidthsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tbPageTable.SuspendLayout()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.tbPageChart.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbComparisons.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgCompare, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage1.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.Chart3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dg1
        '
        Me.dg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg1.Location = New System.Drawing.Point(36, 3)
        Me.dg1.Name = "dg1"
        Me.dg1.Size = New System.Drawing.Size(193, 124)
        Me.dg1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbPageTable)
        Me.TabControl1.Controls.Add(Me.tbPageChart)
        Me.TabControl1.Controls.Add(Me.tbComparisons)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(858, 466)
        Me.TabControl1.TabIndex = 6
        '
        'tbPageTable
        '
        Me.tbPageTable.Controls.Add(Me.SplitContainer5)
        Me.tbPageTable.Location = New System.Drawing.Point(4, 22)
        Me.tbPageTable.Name = "tbPageTable"
        Me.tbPageTable.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPageTable.Size = New System.Drawing.Size(850, 440)
        Me.tbPageTable.TabIndex = 0
        Me.tbPageTable.Text = "Table"
        Me.tbPageTable.UseVisualStyleBackColor = True
        '
        'SplitContainer5
        '
        Me.SplitContainer5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.lblStatus)
        Me.SplitContainer5.Panel1.Controls.Add(Me.chkTickers)
        Me.SplitContainer5.Panel1.Controls.Add(Me.txtFind)
        Me.SplitContainer5.Panel1.Controls.Add(Me.btnSearch)
        Me.SplitContainer5.Panel1.Controls.Add(Me.cmbAverage)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer5.Panel1.Controls.Add(Me.btnDeciles)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.dg1)
        Me.SplitContainer5.Size = New System.Drawing.Size(844, 434)
        Me.SplitContainer5.SplitterDistance = 59
        Me.SplitContainer5.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.Location = New System.Drawing.Point(0, 32)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(840, 23)
        Me.lblStatus.TabIndex = 21
        Me.lblStatus.Text = "Status"
        '
        'chkTickers
        '
        Me.chkTickers.AutoSize = True
        Me.chkTickers.Checked = True
        Me.chkTickers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTickers.Location = New System.Drawing.Point(667, 5)
        Me.chkTickers.Name = "chkTickers"
        Me.chkTickers.Size = New System.Drawing.Size(98, 17)
        Me.chkTickers.TabIndex = 20
        Me.chkTickers.Text = "Search Tickers"
        Me.chkTickers.UseVisualStyleBackColor = True
        '
        'txtFind
        '
        Me.txtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtFind.Location = New System.Drawing.Point(516, 3)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(105, 20)
        Me.txtFind.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtFind, "Enter beginning of stock name or ticker")
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(634, 3)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(20, 21)
        Me.btnSearch.TabIndex = 18
        Me.btnSearch.Text = "?"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Find Stock")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'cmbAverage
        '
        Me.cmbAverage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAverage.FormattingEnabled = True
        Me.cmbAverage.Location = New System.Drawing.Point(122, 3)
        Me.cmbAverage.Name = "cmbAverage"
        Me.cmbAverage.Size = New System.Drawing.Size(243, 21)
        Me.cmbAverage.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Show Averages By"
        '
        'btnDeciles
        '
        Me.btnDeciles.Location = New System.Drawing.Point(378, 2)
        Me.btnDeciles.Name = "btnDeciles"
        Me.btnDeciles.Size = New System.Drawing.Size(125, 23)
        Me.btnDeciles.TabIndex = 0
        Me.btnDeciles.Text = "Calculate Deciles"
        Me.btnDeciles.UseVisualStyleBackColor = True
        '
        'tbPageChart
        '
        Me.tbPageChart.Controls.Add(Me.SplitContainer1)
        Me.tbPageChart.Location = New System.Drawing.Point(4, 22)
        Me.tbPageChart.Name = "tbPageChart"
        Me.tbPageChart.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPageChart.Size = New System.Drawing.Size(850, 440)
        Me.tbPageChart.TabIndex = 1
        Me.tbPageChart.Text = "Charts"
        Me.tbPageChart.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnPlot)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbWhatToPlot)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Chart1)
        Me.SplitContainer1.Size = New System.Drawing.Size(844, 434)
        Me.SplitContainer1.SplitterDistance = 48
        Me.SplitContainer1.TabIndex = 0
        '
        'btnPlot
        '
        Me.btnPlot.Location = New System.Drawing.Point(454, 14)
        Me.btnPlot.Name = "btnPlot"
        Me.btnPlot.Size = New System.Drawing.Size(104, 21)
        Me.btnPlot.TabIndex = 6
        Me.btnPlot.Text = "Plot"
        Me.btnPlot.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(37, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Select Field to Plot"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbWhatToPlot
        '
        Me.cmbWhatToPlot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbWhatToPlot.FormattingEnabled = True
        Me.cmbWhatToPlot.Location = New System.Drawing.Point(172, 14)
        Me.cmbWhatToPlot.Name = "cmbWhatToPlot"
        Me.cmbWhatToPlot.Size = New System.Drawing.Size(276, 21)
        Me.cmbWhatToPlot.TabIndex = 0
        '
        'Chart1
        '
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart1.Location = New System.Drawing.Point(0, 0)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.Name = "Series1"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Size = New System.Drawing.Size(840, 378)
        Me.Chart1.TabIndex = 0
        Me.Chart1.Text = "Chart1"
        '
        'tbComparisons
        '
        Me.tbComparisons.Controls.Add(Me.SplitContainer2)
        Me.tbComparisons.Location = New System.Drawing.Point(4, 22)
        Me.tbComparisons.Name = "tbComparisons"
        Me.tbComparisons.Padding = New System.Windows.Forms.Padding(3)
        Me.tbComparisons.Size = New System.Drawing.Size(850, 440)
        Me.tbComparisons.TabIndex = 2
        Me.tbComparisons.Text = "Comparisons"
        Me.tbComparisons.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnPlotCompare)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmbCompareBy)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnCompare)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmbCompare)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Chart2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgCompare)
        Me.SplitContainer2.Size = New System.Drawing.Size(844, 434)
        Me.SplitContainer2.SplitterDistance = 41
        Me.SplitContainer2.TabIndex = 1
        '
        'btnPlotCompare
        '
        Me.btnPlotCompare.Location = New System.Drawing.Point(722, 6)
        Me.btnPlotCompare.Name = "btnPlotCompare"
        Me.btnPlotCompare.Size = New System.Drawing.Size(104, 21)
        Me.btnPlotCompare.TabIndex = 9
        Me.btnPlotCompare.Text = "Plot"
        Me.ToolTip1.SetToolTip(Me.btnPlotCompare, "Compare and Plot Values")
        Me.btnPlotCompare.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(391, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "by"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbCompareBy
        '
        Me.cmbCompareBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompareBy.FormattingEnabled = True
        Me.cmbCompareBy.Location = New System.Drawing.Point(439, 6)
        Me.cmbCompareBy.Name = "cmbCompareBy"
        Me.cmbCompareBy.Size = New System.Drawing.Size(167, 21)
        Me.cmbCompareBy.TabIndex = 7
        '
        'btnCompare
        '
        Me.btnCompare.Location = New System.Drawing.Point(612, 6)
        Me.btnCompare.Name = "btnCompare"
        Me.btnCompare.Size = New System.Drawing.Size(104, 21)
        Me.btnCompare.TabIndex = 6
        Me.btnCompare.Text = "Compare"
        Me.ToolTip1.SetToolTip(Me.btnCompare, "Compare and Show Values in a Table")
        Me.btnCompare.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(3, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Select Field to Compare"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbCompare
        '
        Me.cmbCompare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompare.FormattingEnabled = True
        Me.cmbCompare.Location = New System.Drawing.Point(138, 6)
        Me.cmbCompare.Name = "cmbCompare"
        Me.cmbCompare.Size = New System.Drawing.Size(247, 21)
        Me.cmbCompare.TabIndex = 0
        '
        'Chart2
        '
        ChartArea2.Name = "ChartArea1"
        Me.Chart2.ChartAreas.Add(ChartArea2)
        Me.Chart2.Location = New System.Drawing.Point(324, 43)
        Me.Chart2.Name = "Chart2"
        Series2.ChartArea = "ChartArea1"
        Series2.Name = "Series1"
        Me.Chart2.Series.Add(Series2)
        Me.Chart2.Size = New System.Drawing.Size(300, 300)
        Me.Chart2.TabIndex = 1
        '
        'dgCompare
        '
        Me.dgCompare.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCompare.Location = New System.Drawing.Point(0, 173)
        Me.dgCompare.Name = "dgCompare"
        Me.dgCompare.Size = New System.Drawing.Size(840, 205)
        Me.dgCompare.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(850, 440)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Two Fields"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.SplitContainer3.Panel1.Controls.Add(Me.scrMarker)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cmbFieldY)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnPlotXY)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer3.Panel1.Controls.Add(Me.cmbFieldX)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer3.Size = New System.Drawing.Size(844, 434)
        Me.SplitContainer3.SplitterDistance = 79
        Me.SplitContainer3.TabIndex = 1
        '
        'scrMarker
        '
        Me.scrMarker.Location = New System.Drawing.Point(602, 25)
        Me.scrMarker.Maximum = 50
        Me.scrMarker.Minimum = 5
        Me.scrMarker.Name = "scrMarker"
        Me.scrMarker.Size = New System.Drawing.Size(97, 19)
        Me.scrMarker.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.scrMarker, "Size of plotted dot")
        Me.scrMarker.Value = 7
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(12, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 21)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Top Chart"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbFieldY
        '
        Me.cmbFieldY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldY.FormattingEnabled = True
        Me.cmbFieldY.Location = New System.Drawing.Point(139, 39)
        Me.cmbFieldY.Name = "cmbFieldY"
        Me.cmbFieldY.Size = New System.Drawing.Size(309, 21)
        Me.cmbFieldY.TabIndex = 0
        '
        'btnPlotXY
        '
        Me.btnPlotXY.Location = New System.Drawing.Point(481, 24)
        Me.btnPlotXY.Name = "btnPlotXY"
        Me.btnPlotXY.Size = New System.Drawing.Size(104, 21)
        Me.btnPlotXY.TabIndex = 6
        Me.btnPlotXY.Text = "Plot"
        Me.btnPlotXY.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(12, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 21)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Bottom Chart"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbFieldX
        '
        Me.cmbFieldX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFieldX.FormattingEnabled = True
        Me.cmbFieldX.Location = New System.Drawing.Point(139, 7)
        Me.cmbFieldX.Name = "cmbFieldX"
        Me.cmbFieldX.Size = New System.Drawing.Size(309, 21)
        Me.cmbFieldX.TabIndex = 0
        '
        'SplitContainer4
        '
        Me.SplitContainer4.BackColor = System.Drawing.Color.Silver
        Me.SplitContainer4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.Chart3)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Chart4)
        Me.SplitContainer4.Size = New System.Drawing.Size(844, 351)
        Me.SplitContainer4.SplitterDistance = 151
        Me.SplitContainer4.TabIndex = 0
        '
        'Chart3
        '
        ChartArea3.Name = "ChartArea1"
        Me.Chart3.ChartAreas.Add(ChartArea3)
        Me.Chart3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart3.Location = New System.Drawing.Point(0, 0)
        Me.Chart3.Name = "Chart3"
        Series3.ChartArea = "ChartArea1"
        Series3.Name = "Series1"
        Me.Chart3.Series.Add(Series3)
        Me.Chart3.Size = New System.Drawing.Size(840, 147)
        Me.Chart3.TabIndex = 0
        Me.Chart3.Text = "Chart3"
        '
        'Chart4
        '
        ChartArea4.Name = "ChartArea1"
        Me.Chart4.ChartAreas.Add(ChartArea4)
        Me.Chart4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart4.Location = New System.Drawing.Point(0, 0)
        Me.Chart4.Name = "Chart4"
        Series4.ChartArea = "ChartArea1"
        Series4.Name = "Series1"
        Me.Chart4.Series.Add(Series4)
        Me.Chart4.Size = New System.Drawing.Size(840, 192)
        Me.Chart4.TabIndex = 0
        Me.Chart4.Text = "Chart4"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(858, 24)
        Me.MenuStrip1.TabIndex = 7
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopySelectionToolStripMenuItem, Me.CopyAllToolStripMenuItem, Me.ExportToExcelToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CopySelectionToolStripMenuItem
        '
        Me.CopySelectionToolStripMenuItem.Name = "CopySelectionToolStripMenuItem"
        Me.CopySelectionToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CopySelectionToolStripMenuItem.Text = "&Copy Selection"
        '
        'CopyAllToolStripMenuItem
        '
        Me.CopyAllToolStripMenuItem.Name = "CopyAllToolStripMenuItem"
        Me.CopyAllToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CopyAllToolStripMenuItem.Text = "Copy &All"
        '
        'ExportToExcelToolStripMenuItem
        '
        Me.ExportToExcelToolStripMenuItem.Name = "ExportToExcelToolStripMenuItem"
        Me.ExportToExcelToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ExportToExcelToolStripMenuItem.Text = "&Export to Excel"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveOutliersToolStripMenuItem, Me.ToolStripSeparator1, Me.FreezeStockNameColumnToolStripMenuItem, Me.FrToolStripMenuItem, Me.FreezeFirst4ColumnsToolStripMenuItem, Me.ResizeColumnWidthsToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'RemoveOutliersToolStripMenuItem
        '
        Me.RemoveOutliersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.wpct0, Me.wpct01, Me.wpct025, Me.wpct05, Me.wpct1, Me.wpct25, Me.wpct5})
        Me.RemoveOutliersToolStripMenuItem.Name = "RemoveOutliersToolStripMenuItem"
        Me.RemoveOutliersToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.RemoveOutliersToolStripMenuItem.Text = "Remove Outliers"
        '
        'wpct0
        '
        Me.wpct0.Checked = True
        Me.wpct0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.wpct0.Name = "wpct0"
        Me.wpct0.Size = New System.Drawing.Size(99, 22)
        Me.wpct0.Text = "0%"
        '
        'wpct01
        '
        Me.wpct01.Name = "wpct01"
        Me.wpct01.Size = New System.Drawing.Size(99, 22)
        Me.wpct01.Text = ".1%"
        '
        'wpct025
        '
        Me.wpct025.Name = "wpct025"
        Me.wpct025.Size = New System.Drawing.Size(99, 22)
        Me.wpct025.Text = ".25%"
        '
        'wpct05
        '
        Me.wpct05.Name = "wpct05"
        Me.wpct05.Size = New System.Drawing.Size(99, 22)
        Me.wpct05.Text = ".5%"
        '
        'wpct1
        '
        Me.wpct1.Name = "wpct1"
        Me.wpct1.Size = New System.Drawing.Size(99, 22)
        Me.wpct1.Text = "1%"
        '
        'wpct25
        '
        Me.wpct25.Name = "wpct25"
        Me.wpct25.Size = New System.Drawing.Size(99, 22)
        Me.wpct25.Text = "2.5%"
        '
        'wpct5
        '
        Me.wpct5.Name = "wpct5"
        Me.wpct5.Size = New System.Drawing.Size(99, 22)
        Me.wpct5.Text = "5%"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(217, 6)
        '
        'FreezeStockNameColumnToolStripMenuItem
        '
        Me.FreezeStockNameColumnToolStripMenuItem.CheckOnClick = True
        Me.FreezeStockNameColumnToolStripMenuItem.Name = "FreezeStockNameColumnToolStripMenuItem"
        Me.FreezeStockNameColumnToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.FreezeStockNameColumnToolStripMenuItem.Text = "Freeze Stock Name Column"
        '
        'FrToolStripMenuItem
        '
        Me.FrToolStripMenuItem.CheckOnClick = True
        Me.FrToolStripMenuItem.Name = "FrToolStripMenuItem"
        Me.FrToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.FrToolStripMenuItem.Text = "Freeze First Two Columns"
        '
        'FreezeFirst4ColumnsToolStripMenuItem
        '
        Me.FreezeFirst4ColumnsToolStripMenuItem.CheckOnClick = True
        Me.FreezeFirst4ColumnsToolStripMenuItem.Name = "FreezeFirst4ColumnsToolStripMenuItem"
        Me.FreezeFirst4ColumnsToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.FreezeFirst4ColumnsToolStripMenuItem.Text = "Freeze First 4 Columns"
        '
        'ResizeColumnWidthsToolStripMenuItem
        '
        Me.ResizeColumnWidthsToolStripMenuItem.Name = "ResizeColumnWidthsToolStripMenuItem"
        Me.ResizeColumnWidthsToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ResizeColumnWidthsToolStripMenuItem.Text = "Autofit Columns"
        '
        'frmSecurity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(858, 490)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSecurity"
        Me.Text = "Dataset"
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tbPageTable.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.ResumeLayout(False)
        Me.tbPageChart.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbComparisons.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgCompare, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.Chart3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbPageTable As System.Windows.Forms.TabPage
    Friend WithEvents tbPageChart As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmbWhatToPlot As System.Windows.Forms.ComboBox
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPlot As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreezeStockNameColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreezeFirst4ColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResizeColumnWidthsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbComparisons As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnCompare As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbCompare As System.Windows.Forms.ComboBox
    Friend WithEvents dgCompare As System.Windows.Forms.DataGridView
    Friend WithEvents cmbCompareBy As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPlotCompare As System.Windows.Forms.Button
    Friend WithEvents Chart2 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RemoveOutliersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents wpct0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wpct01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wpct025 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wpct05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wpct1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wpct25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wpct5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbFieldY As System.Windows.Forms.ComboBox
    Friend WithEvents btnPlotXY As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbFieldX As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents Chart3 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart4 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents scrMarker As System.Windows.Forms.HScrollBar
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmbAverage As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnDeciles As System.Windows.Forms.Button
    Friend WithEvents chkTickers As System.Windows.Forms.CheckBox
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label

End Class
