Partial Class frmValuation
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValuation))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.tvDisc2 = New System.Windows.Forms.TreeView()
        Me.tvDisc1 = New System.Windows.Forms.TreeView()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSecurity = New System.Windows.Forms.ComboBox()
        Me.cmdCalculate = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.splitUpDown = New System.Windows.Forms.SplitContainer()
        Me.splitTop = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.cmbDataSet = New System.Windows.Forms.ComboBox()
        Me.btnSubset = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.splitTextbook = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnStopCalcAll = New System.Windows.Forms.Button()
        Me.btnPasteExcel = New System.Windows.Forms.Button()
        Me.btnExportExcel = New System.Windows.Forms.Button()
        Me.btnCalculateAll = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblPrint = New System.Windows.Forms.Label()
        Me.lblHome = New System.Windows.Forms.Label()
        Me.lblFindRight = New System.Windows.Forms.Label()
        Me.lblStop = New System.Windows.Forms.Label()
        Me.lblRefresh = New System.Windows.Forms.Label()
        Me.lblForward = New System.Windows.Forms.Label()
        Me.lblBack = New System.Windows.Forms.Label()
        Me.browserRight = New System.Windows.Forms.WebBrowser()
        Me.splitBottom = New System.Windows.Forms.SplitContainer()
        Me.tvSupport = New System.Windows.Forms.TreeView()
        Me.splitBottomViewers = New System.Windows.Forms.SplitContainer()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblFind = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.lblTipsSearch = New System.Windows.Forms.Label()
        Me.lblTipsStop = New System.Windows.Forms.Label()
        Me.lblTipsRefresh = New System.Windows.Forms.Label()
        Me.cmbTipsURL = New System.Windows.Forms.ComboBox()
        Me.lblTipsFwd = New System.Windows.Forms.Label()
        Me.lblTipsBack = New System.Windows.Forms.Label()
        Me.browserTips = New System.Windows.Forms.WebBrowser()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemSaveFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopySelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyFieldNamesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyStocKNamesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyNamesOfSeLectedStocksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyTickersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatasetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateQuoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadSpreadsheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsCMBXLS = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditAllDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateNewStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SECViewersAtBottomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformationBrowserAtBottomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReplaceTextbookWithSECViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.SECViewerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextbookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowTextbookToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionCalculatorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegressionCalculatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoricalDataUtilityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.BoldFontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultScreenLayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveLayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestoreLayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadDataAsyncronouslyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcessDataAsynchronouslyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseIEProxyWhenDownloadingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScreenCaptureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteTemporaryFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutofitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuideToValuationTutorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValuationTutorcomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutValuationTutorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadSequenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitUpDown.Panel1.SuspendLayout()
        Me.splitUpDown.Panel2.SuspendLayout()
        Me.splitUpDown.SuspendLayout()
        Me.splitTop.Panel1.SuspendLayout()
        Me.splitTop.Panel2.SuspendLayout()
        Me.splitTop.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.splitTextbook.Panel1.SuspendLayout()
        Me.splitTextbook.Panel2.SuspendLayout()
        Me.splitTextbook.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.splitBottom.Panel1.SuspendLayout()
        Me.splitBottom.Panel2.SuspendLayout()
        Me.splitBottom.SuspendLayout()
        Me.splitBottomViewers.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Yellow
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.Black
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(54, 194)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.Size = New System.Drawing.Size(182, 189)
        Me.DataGridView1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DataGridView1, "Inputs and calculations are displayed here; to edit a field, click on it and pres" & _
        "s F2")
        '
        'lblModel
        '
        Me.lblModel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblModel.Location = New System.Drawing.Point(3, 236)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(132, 118)
        Me.lblModel.TabIndex = 5
        Me.lblModel.Text = "Selections"
        Me.lblModel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tvDisc2
        '
        Me.tvDisc2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tvDisc2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvDisc2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tvDisc2.Location = New System.Drawing.Point(3, 115)
        Me.tvDisc2.Name = "tvDisc2"
        Me.tvDisc2.Size = New System.Drawing.Size(132, 118)
        Me.tvDisc2.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.tvDisc2, "Select the discount rate for stage 2")
        '
        'tvDisc1
        '
        Me.tvDisc1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tvDisc1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvDisc1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tvDisc1.Location = New System.Drawing.Point(3, 3)
        Me.tvDisc1.Name = "tvDisc1"
        Me.tvDisc1.Size = New System.Drawing.Size(132, 106)
        Me.tvDisc1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.tvDisc1, "Select the discount rate")
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.ForeColor = System.Drawing.Color.White
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(154, 479)
        Me.TreeView1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TreeView1, "Select the model")
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 21)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select Stock to Analyze"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label1, "Click to find a stock by name or ticker")
        '
        'cmbSecurity
        '
        Me.cmbSecurity.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbSecurity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSecurity.FormattingEnabled = True
        Me.cmbSecurity.Location = New System.Drawing.Point(153, 37)
        Me.cmbSecurity.Name = "cmbSecurity"
        Me.cmbSecurity.Size = New System.Drawing.Size(224, 21)
        Me.cmbSecurity.TabIndex = 0
        '
        'cmdCalculate
        '
        Me.cmdCalculate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdCalculate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCalculate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalculate.Location = New System.Drawing.Point(12, 4)
        Me.cmdCalculate.Name = "cmdCalculate"
        Me.cmdCalculate.Size = New System.Drawing.Size(108, 22)
        Me.cmdCalculate.TabIndex = 6
        Me.cmdCalculate.Text = "Calculate"
        Me.ToolTip1.SetToolTip(Me.cmdCalculate, "Click to calculate, given current selections and inputs")
        Me.cmdCalculate.UseVisualStyleBackColor = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(3, 354)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(137, 90)
        Me.lblStatus.TabIndex = 8
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'splitUpDown
        '
        Me.splitUpDown.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitUpDown.Location = New System.Drawing.Point(12, 27)
        Me.splitUpDown.Name = "splitUpDown"
        Me.splitUpDown.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitUpDown.Panel1
        '
        Me.splitUpDown.Panel1.Controls.Add(Me.splitTop)
        '
        'splitUpDown.Panel2
        '
        Me.splitUpDown.Panel2.Controls.Add(Me.splitBottom)
        Me.splitUpDown.Size = New System.Drawing.Size(1101, 764)
        Me.splitUpDown.SplitterDistance = 408
        Me.splitUpDown.TabIndex = 10
        '
        'splitTop
        '
        Me.splitTop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitTop.Location = New System.Drawing.Point(0, 0)
        Me.splitTop.Name = "splitTop"
        '
        'splitTop.Panel1
        '
        Me.splitTop.Panel1.Controls.Add(Me.Panel2)
        Me.splitTop.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'splitTop.Panel2
        '
        Me.splitTop.Panel2.Controls.Add(Me.splitTextbook)
        Me.splitTop.Size = New System.Drawing.Size(1101, 408)
        Me.splitTop.SplitterDistance = 380
        Me.splitTop.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel2.Controls.Add(Me.btnSearch)
        Me.Panel2.Controls.Add(Me.cmbDataSet)
        Me.Panel2.Controls.Add(Me.btnSubset)
        Me.Panel2.Controls.Add(Me.cmbSecurity)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(376, 71)
        Me.Panel2.TabIndex = 15
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSearch.Location = New System.Drawing.Point(131, 37)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(20, 21)
        Me.btnSearch.TabIndex = 16
        Me.btnSearch.Text = "?"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Find Stock")
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'cmbDataSet
        '
        Me.cmbDataSet.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmbDataSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataSet.FormattingEnabled = True
        Me.cmbDataSet.Location = New System.Drawing.Point(3, 6)
        Me.cmbDataSet.Name = "cmbDataSet"
        Me.cmbDataSet.Size = New System.Drawing.Size(228, 21)
        Me.cmbDataSet.TabIndex = 14
        '
        'btnSubset
        '
        Me.btnSubset.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSubset.BackColor = System.Drawing.SystemColors.Control
        Me.btnSubset.Location = New System.Drawing.Point(237, 6)
        Me.btnSubset.Name = "btnSubset"
        Me.btnSubset.Size = New System.Drawing.Size(141, 21)
        Me.btnSubset.TabIndex = 13
        Me.btnSubset.Text = "Select Subset of Stocks"
        Me.btnSubset.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 77)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tvDisc1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tvDisc2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblModel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblStatus)
        Me.SplitContainer1.Size = New System.Drawing.Size(321, 483)
        Me.SplitContainer1.SplitterDistance = 158
        Me.SplitContainer1.TabIndex = 12
        '
        'splitTextbook
        '
        Me.splitTextbook.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitTextbook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitTextbook.Location = New System.Drawing.Point(0, 0)
        Me.splitTextbook.Name = "splitTextbook"
        '
        'splitTextbook.Panel1
        '
        Me.splitTextbook.Panel1.Controls.Add(Me.Panel3)
        Me.splitTextbook.Panel1.Controls.Add(Me.DataGridView1)
        '
        'splitTextbook.Panel2
        '
        Me.splitTextbook.Panel2.Controls.Add(Me.Panel4)
        Me.splitTextbook.Panel2.Controls.Add(Me.browserRight)
        Me.splitTextbook.Size = New System.Drawing.Size(717, 408)
        Me.splitTextbook.SplitterDistance = 283
        Me.splitTextbook.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.btnStopCalcAll)
        Me.Panel3.Controls.Add(Me.btnPasteExcel)
        Me.Panel3.Controls.Add(Me.btnExportExcel)
        Me.Panel3.Controls.Add(Me.btnCalculateAll)
        Me.Panel3.Controls.Add(Me.cmdCalculate)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(279, 71)
        Me.Panel3.TabIndex = 1
        '
        'btnStopCalcAll
        '
        Me.btnStopCalcAll.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnStopCalcAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnStopCalcAll.Location = New System.Drawing.Point(236, 4)
        Me.btnStopCalcAll.Name = "btnStopCalcAll"
        Me.btnStopCalcAll.Size = New System.Drawing.Size(40, 22)
        Me.btnStopCalcAll.TabIndex = 12
        Me.btnStopCalcAll.Text = "Stop"
        Me.btnStopCalcAll.UseVisualStyleBackColor = False
        Me.btnStopCalcAll.Visible = False
        '
        'btnPasteExcel
        '
        Me.btnPasteExcel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPasteExcel.BackColor = System.Drawing.SystemColors.Control
        Me.btnPasteExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPasteExcel.Location = New System.Drawing.Point(126, 35)
        Me.btnPasteExcel.Name = "btnPasteExcel"
        Me.btnPasteExcel.Size = New System.Drawing.Size(108, 22)
        Me.btnPasteExcel.TabIndex = 11
        Me.btnPasteExcel.Text = "Edit Data"
        Me.ToolTip1.SetToolTip(Me.btnPasteExcel, "Click to edit data.  You can also paste in data from Excel.")
        Me.btnPasteExcel.UseVisualStyleBackColor = False
        Me.btnPasteExcel.Visible = False
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnExportExcel.BackColor = System.Drawing.SystemColors.Control
        Me.btnExportExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportExcel.Location = New System.Drawing.Point(12, 35)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(108, 22)
        Me.btnExportExcel.TabIndex = 10
        Me.btnExportExcel.Text = "Export to Excel"
        Me.ToolTip1.SetToolTip(Me.btnExportExcel, "Click to Export to an Excel Worksheet")
        Me.btnExportExcel.UseVisualStyleBackColor = False
        Me.btnExportExcel.Visible = False
        '
        'btnCalculateAll
        '
        Me.btnCalculateAll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCalculateAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnCalculateAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCalculateAll.Location = New System.Drawing.Point(126, 4)
        Me.btnCalculateAll.Name = "btnCalculateAll"
        Me.btnCalculateAll.Size = New System.Drawing.Size(108, 22)
        Me.btnCalculateAll.TabIndex = 9
        Me.btnCalculateAll.Text = "Calculate for All"
        Me.ToolTip1.SetToolTip(Me.btnCalculateAll, "Click to calculate for all selected stocks, plot comparisons, and calculate avera" & _
        "ges and deciles.")
        Me.btnCalculateAll.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.lblPrint)
        Me.Panel4.Controls.Add(Me.lblHome)
        Me.Panel4.Controls.Add(Me.lblFindRight)
        Me.Panel4.Controls.Add(Me.lblStop)
        Me.Panel4.Controls.Add(Me.lblRefresh)
        Me.Panel4.Controls.Add(Me.lblForward)
        Me.Panel4.Controls.Add(Me.lblBack)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(426, 43)
        Me.Panel4.TabIndex = 2
        '
        'lblPrint
        '
        Me.lblPrint.Image = CType(resources.GetObject("lblPrint.Image"), System.Drawing.Image)
        Me.lblPrint.Location = New System.Drawing.Point(159, 10)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(32, 22)
        Me.lblPrint.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.lblPrint, "Print Page")
        '
        'lblHome
        '
        Me.lblHome.Image = CType(resources.GetObject("lblHome.Image"), System.Drawing.Image)
        Me.lblHome.Location = New System.Drawing.Point(242, 9)
        Me.lblHome.Name = "lblHome"
        Me.lblHome.Size = New System.Drawing.Size(32, 20)
        Me.lblHome.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.lblHome, "Valuation Tutor Textbook Home")
        '
        'lblFindRight
        '
        Me.lblFindRight.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblFindRight.Image = CType(resources.GetObject("lblFindRight.Image"), System.Drawing.Image)
        Me.lblFindRight.Location = New System.Drawing.Point(196, 7)
        Me.lblFindRight.Name = "lblFindRight"
        Me.lblFindRight.Size = New System.Drawing.Size(40, 25)
        Me.lblFindRight.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.lblFindRight, "Find on Page")
        '
        'lblStop
        '
        Me.lblStop.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblStop.Image = CType(resources.GetObject("lblStop.Image"), System.Drawing.Image)
        Me.lblStop.Location = New System.Drawing.Point(113, 7)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(29, 22)
        Me.lblStop.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.lblStop, "Stop")
        '
        'lblRefresh
        '
        Me.lblRefresh.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblRefresh.Image = CType(resources.GetObject("lblRefresh.Image"), System.Drawing.Image)
        Me.lblRefresh.Location = New System.Drawing.Point(64, 7)
        Me.lblRefresh.Name = "lblRefresh"
        Me.lblRefresh.Size = New System.Drawing.Size(29, 22)
        Me.lblRefresh.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lblRefresh, "Refresh")
        '
        'lblForward
        '
        Me.lblForward.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblForward.Image = CType(resources.GetObject("lblForward.Image"), System.Drawing.Image)
        Me.lblForward.Location = New System.Drawing.Point(19, 7)
        Me.lblForward.Name = "lblForward"
        Me.lblForward.Size = New System.Drawing.Size(29, 22)
        Me.lblForward.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lblForward, "Forward")
        '
        'lblBack
        '
        Me.lblBack.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblBack.Image = CType(resources.GetObject("lblBack.Image"), System.Drawing.Image)
        Me.lblBack.Location = New System.Drawing.Point(-9, 7)
        Me.lblBack.Name = "lblBack"
        Me.lblBack.Size = New System.Drawing.Size(29, 22)
        Me.lblBack.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lblBack, "Back")
        '
        'browserRight
        '
        Me.browserRight.Location = New System.Drawing.Point(0, 77)
        Me.browserRight.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browserRight.Name = "browserRight"
        Me.browserRight.ScriptErrorsSuppressed = True
        Me.browserRight.Size = New System.Drawing.Size(321, 306)
        Me.browserRight.TabIndex = 0
        '
        'splitBottom
        '
        Me.splitBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitBottom.Location = New System.Drawing.Point(0, 0)
        Me.splitBottom.Name = "splitBottom"
        '
        'splitBottom.Panel1
        '
        Me.splitBottom.Panel1.Controls.Add(Me.tvSupport)
        '
        'splitBottom.Panel2
        '
        Me.splitBottom.Panel2.Controls.Add(Me.splitBottomViewers)
        Me.splitBottom.Panel2.Controls.Add(Me.Panel5)
        Me.splitBottom.Panel2.Controls.Add(Me.browserTips)
        Me.splitBottom.Size = New System.Drawing.Size(1101, 352)
        Me.splitBottom.SplitterDistance = 166
        Me.splitBottom.TabIndex = 1
        '
        'tvSupport
        '
        Me.tvSupport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tvSupport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSupport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvSupport.ForeColor = System.Drawing.Color.White
        Me.tvSupport.Location = New System.Drawing.Point(0, 0)
        Me.tvSupport.Name = "tvSupport"
        Me.tvSupport.Size = New System.Drawing.Size(162, 348)
        Me.tvSupport.TabIndex = 0
        '
        'splitBottomViewers
        '
        Me.splitBottomViewers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitBottomViewers.Location = New System.Drawing.Point(137, 183)
        Me.splitBottomViewers.Name = "splitBottomViewers"
        Me.splitBottomViewers.Size = New System.Drawing.Size(230, 107)
        Me.splitBottomViewers.SplitterDistance = 76
        Me.splitBottomViewers.TabIndex = 4
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.lblFind)
        Me.Panel5.Controls.Add(Me.btnNew)
        Me.Panel5.Controls.Add(Me.lblTipsSearch)
        Me.Panel5.Controls.Add(Me.lblTipsStop)
        Me.Panel5.Controls.Add(Me.lblTipsRefresh)
        Me.Panel5.Controls.Add(Me.cmbTipsURL)
        Me.Panel5.Controls.Add(Me.lblTipsFwd)
        Me.Panel5.Controls.Add(Me.lblTipsBack)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(927, 43)
        Me.Panel5.TabIndex = 3
        '
        'lblFind
        '
        Me.lblFind.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblFind.Image = CType(resources.GetObject("lblFind.Image"), System.Drawing.Image)
        Me.lblFind.Location = New System.Drawing.Point(645, 4)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(40, 25)
        Me.lblFind.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.lblFind, "Find on Page")
        '
        'btnNew
        '
        Me.btnNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNew.BackColor = System.Drawing.SystemColors.Control
        Me.btnNew.Location = New System.Drawing.Point(689, 7)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(151, 21)
        Me.btnNew.TabIndex = 6
        Me.btnNew.Text = "View Another Ticker"
        Me.ToolTip1.SetToolTip(Me.btnNew, "Open new window to research another ticker")
        Me.btnNew.UseVisualStyleBackColor = False
        '
        'lblTipsSearch
        '
        Me.lblTipsSearch.Image = CType(resources.GetObject("lblTipsSearch.Image"), System.Drawing.Image)
        Me.lblTipsSearch.Location = New System.Drawing.Point(637, 6)
        Me.lblTipsSearch.Name = "lblTipsSearch"
        Me.lblTipsSearch.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsSearch.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.lblTipsSearch, "Google Search")
        '
        'lblTipsStop
        '
        Me.lblTipsStop.Image = CType(resources.GetObject("lblTipsStop.Image"), System.Drawing.Image)
        Me.lblTipsStop.Location = New System.Drawing.Point(604, 7)
        Me.lblTipsStop.Name = "lblTipsStop"
        Me.lblTipsStop.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsStop.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.lblTipsStop, "Stop")
        '
        'lblTipsRefresh
        '
        Me.lblTipsRefresh.Image = CType(resources.GetObject("lblTipsRefresh.Image"), System.Drawing.Image)
        Me.lblTipsRefresh.Location = New System.Drawing.Point(571, 8)
        Me.lblTipsRefresh.Name = "lblTipsRefresh"
        Me.lblTipsRefresh.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsRefresh.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lblTipsRefresh, "Refresh")
        '
        'cmbTipsURL
        '
        Me.cmbTipsURL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmbTipsURL.FormattingEnabled = True
        Me.cmbTipsURL.Location = New System.Drawing.Point(334, 8)
        Me.cmbTipsURL.Name = "cmbTipsURL"
        Me.cmbTipsURL.Size = New System.Drawing.Size(231, 21)
        Me.cmbTipsURL.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbTipsURL, "Type in URL and press enter")
        '
        'lblTipsFwd
        '
        Me.lblTipsFwd.Image = CType(resources.GetObject("lblTipsFwd.Image"), System.Drawing.Image)
        Me.lblTipsFwd.Location = New System.Drawing.Point(295, 11)
        Me.lblTipsFwd.Name = "lblTipsFwd"
        Me.lblTipsFwd.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsFwd.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lblTipsFwd, "Forward")
        '
        'lblTipsBack
        '
        Me.lblTipsBack.Image = CType(resources.GetObject("lblTipsBack.Image"), System.Drawing.Image)
        Me.lblTipsBack.Location = New System.Drawing.Point(260, 11)
        Me.lblTipsBack.Name = "lblTipsBack"
        Me.lblTipsBack.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsBack.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lblTipsBack, "Back")
        '
        'browserTips
        '
        Me.browserTips.Location = New System.Drawing.Point(3, 52)
        Me.browserTips.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browserTips.Name = "browserTips"
        Me.browserTips.Size = New System.Drawing.Size(921, 103)
        Me.browserTips.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.browserTips, "Press CTRL F to Find On Page")
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "myToolTip_16.bmp")
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "122618-matte-red-and-white-square-icon-arrows-arrowhead2-right.png")
        Me.ImageList2.Images.SetKeyName(1, "122666-matte-red-and-white-square-icon-arrows-triangle-clear-right.png")
        Me.ImageList2.Images.SetKeyName(2, "122670-matte-red-and-white-square-icon-arrows-triangle-solid-right.png")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.DatasetsToolStripMenuItem, Me.ViewToolStripMenuItem, Me.TextbookToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1020, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuOpenFile, Me.ToolStripMenuItemSaveFile, Me.ToolStripMenuItem7, Me.ToolStripSeparator11, Me.CloseToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'ToolStripMenuOpenFile
        '
        Me.ToolStripMenuOpenFile.Name = "ToolStripMenuOpenFile"
        Me.ToolStripMenuOpenFile.Size = New System.Drawing.Size(248, 22)
        Me.ToolStripMenuOpenFile.Text = "&Open Saved Dataset"
        '
        'ToolStripMenuItemSaveFile
        '
        Me.ToolStripMenuItemSaveFile.Name = "ToolStripMenuItemSaveFile"
        Me.ToolStripMenuItemSaveFile.Size = New System.Drawing.Size(248, 22)
        Me.ToolStripMenuItemSaveFile.Text = "&Save Dataset"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(248, 22)
        Me.ToolStripMenuItem7.Text = "Save Only Se&lected Stocks"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(245, 6)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.CloseToolStripMenuItem.Text = "&Close and Return to Initial Screen"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit Valuation Tutor"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopySelectionToolStripMenuItem, Me.CopyAllToolStripMenuItem, Me.ToolStripSeparator16, Me.CopyFieldNamesToolStripMenuItem, Me.CopyStocKNamesToolStripMenuItem, Me.CopyNamesOfSeLectedStocksToolStripMenuItem, Me.CopyTickersToolStripMenuItem, Me.ToolStripSeparator15, Me.FindStockToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CopySelectionToolStripMenuItem
        '
        Me.CopySelectionToolStripMenuItem.Name = "CopySelectionToolStripMenuItem"
        Me.CopySelectionToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CopySelectionToolStripMenuItem.Text = "&Copy Selection"
        '
        'CopyAllToolStripMenuItem
        '
        Me.CopyAllToolStripMenuItem.Name = "CopyAllToolStripMenuItem"
        Me.CopyAllToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CopyAllToolStripMenuItem.Text = "Copy &All"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(265, 6)
        '
        'CopyFieldNamesToolStripMenuItem
        '
        Me.CopyFieldNamesToolStripMenuItem.Name = "CopyFieldNamesToolStripMenuItem"
        Me.CopyFieldNamesToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CopyFieldNamesToolStripMenuItem.Text = "Copy &Field Names"
        '
        'CopyStocKNamesToolStripMenuItem
        '
        Me.CopyStocKNamesToolStripMenuItem.Name = "CopyStocKNamesToolStripMenuItem"
        Me.CopyStocKNamesToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CopyStocKNamesToolStripMenuItem.Text = "Copy Stoc&k Names"
        '
        'CopyNamesOfSeLectedStocksToolStripMenuItem
        '
        Me.CopyNamesOfSeLectedStocksToolStripMenuItem.Name = "CopyNamesOfSeLectedStocksToolStripMenuItem"
        Me.CopyNamesOfSeLectedStocksToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CopyNamesOfSeLectedStocksToolStripMenuItem.Text = "Copy Names Only of Se&lected Stocks"
        '
        'CopyTickersToolStripMenuItem
        '
        Me.CopyTickersToolStripMenuItem.Name = "CopyTickersToolStripMenuItem"
        Me.CopyTickersToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.CopyTickersToolStripMenuItem.Text = "Copy Tickers"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(265, 6)
        '
        'FindStockToolStripMenuItem
        '
        Me.FindStockToolStripMenuItem.Name = "FindStockToolStripMenuItem"
        Me.FindStockToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.FindStockToolStripMenuItem.Text = "&Find Stock"
        '
        'DatasetsToolStripMenuItem
        '
        Me.DatasetsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadDataToolStripMenuItem, Me.UpdateQuoteToolStripMenuItem, Me.UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem, Me.ToolStripSeparator14, Me.DownloadSpreadsheetToolStripMenuItem, Me.ToolStripSeparator7, Me.EditAllDataToolStripMenuItem, Me.ToolStripSeparator8, Me.CreateNewStockToolStripMenuItem})
        Me.DatasetsToolStripMenuItem.Name = "DatasetsToolStripMenuItem"
        Me.DatasetsToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.DatasetsToolStripMenuItem.Text = "&Data"
        '
        'DownloadDataToolStripMenuItem
        '
        Me.DownloadDataToolStripMenuItem.Name = "DownloadDataToolStripMenuItem"
        Me.DownloadDataToolStripMenuItem.Size = New System.Drawing.Size(365, 22)
        Me.DownloadDataToolStripMenuItem.Text = "Download Data..."
        '
        'UpdateQuoteToolStripMenuItem
        '
        Me.UpdateQuoteToolStripMenuItem.Name = "UpdateQuoteToolStripMenuItem"
        Me.UpdateQuoteToolStripMenuItem.Size = New System.Drawing.Size(365, 22)
        Me.UpdateQuoteToolStripMenuItem.Text = "&Update Quote of Selected Stock"
        Me.UpdateQuoteToolStripMenuItem.Visible = False
        '
        'UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem
        '
        Me.UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem.Name = "UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem"
        Me.UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem.Size = New System.Drawing.Size(365, 22)
        Me.UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem.Text = "Update Market Information from Current GARRERIA Dataset"
        Me.UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(362, 6)
        '
        'DownloadSpreadsheetToolStripMenuItem
        '
        Me.DownloadSpreadsheetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCMBXLS})
        Me.DownloadSpreadsheetToolStripMenuItem.Name = "DownloadSpreadsheetToolStripMenuItem"
        Me.DownloadSpreadsheetToolStripMenuItem.Size = New System.Drawing.Size(365, 22)
        Me.DownloadSpreadsheetToolStripMenuItem.Text = "Download &Spreadsheets for Problems and Assignments"
        '
        'tsCMBXLS
        '
        Me.tsCMBXLS.AutoSize = False
        Me.tsCMBXLS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCMBXLS.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.tsCMBXLS.Name = "tsCMBXLS"
        Me.tsCMBXLS.Size = New System.Drawing.Size(225, 23)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(362, 6)
        '
        'EditAllDataToolStripMenuItem
        '
        Me.EditAllDataToolStripMenuItem.Name = "EditAllDataToolStripMenuItem"
        Me.EditAllDataToolStripMenuItem.Size = New System.Drawing.Size(365, 22)
        Me.EditAllDataToolStripMenuItem.Text = "Edit All Data"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(362, 6)
        '
        'CreateNewStockToolStripMenuItem
        '
        Me.CreateNewStockToolStripMenuItem.Name = "CreateNewStockToolStripMenuItem"
        Me.CreateNewStockToolStripMenuItem.Size = New System.Drawing.Size(365, 22)
        Me.CreateNewStockToolStripMenuItem.Text = "Create New Stock"
        Me.CreateNewStockToolStripMenuItem.Visible = False
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SECViewersAtBottomToolStripMenuItem, Me.InformationBrowserAtBottomToolStripMenuItem, Me.ToolStripSeparator21, Me.ReplaceTextbookWithSECViewerToolStripMenuItem, Me.ToolStripSeparator22, Me.SECViewerToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.ViewToolStripMenuItem.Text = "&View Filings"
        '
        'SECViewersAtBottomToolStripMenuItem
        '
        Me.SECViewersAtBottomToolStripMenuItem.Name = "SECViewersAtBottomToolStripMenuItem"
        Me.SECViewersAtBottomToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.SECViewersAtBottomToolStripMenuItem.Text = "SEC Filing Viewers at &Bottom"
        '
        'InformationBrowserAtBottomToolStripMenuItem
        '
        Me.InformationBrowserAtBottomToolStripMenuItem.Name = "InformationBrowserAtBottomToolStripMenuItem"
        Me.InformationBrowserAtBottomToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.InformationBrowserAtBottomToolStripMenuItem.Text = "&Information Browser at Bottom"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(235, 6)
        '
        'ReplaceTextbookWithSECViewerToolStripMenuItem
        '
        Me.ReplaceTextbookWithSECViewerToolStripMenuItem.Name = "ReplaceTextbookWithSECViewerToolStripMenuItem"
        Me.ReplaceTextbookWithSECViewerToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ReplaceTextbookWithSECViewerToolStripMenuItem.Text = "SEC &Filing Viewer on Right"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(235, 6)
        '
        'SECViewerToolStripMenuItem
        '
        Me.SECViewerToolStripMenuItem.Name = "SECViewerToolStripMenuItem"
        Me.SECViewerToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.SECViewerToolStripMenuItem.Text = "SEC Filing Viewer &Popup"
        '
        'TextbookToolStripMenuItem
        '
        Me.TextbookToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowTextbookToolStripMenuItem1})
        Me.TextbookToolStripMenuItem.Name = "TextbookToolStripMenuItem"
        Me.TextbookToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.TextbookToolStripMenuItem.Text = "Text&book"
        '
        'ShowTextbookToolStripMenuItem1
        '
        Me.ShowTextbookToolStripMenuItem1.Name = "ShowTextbookToolStripMenuItem1"
        Me.ShowTextbookToolStripMenuItem1.Size = New System.Drawing.Size(155, 22)
        Me.ShowTextbookToolStripMenuItem1.Text = "&Show Textbook"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionCalculatorToolStripMenuItem1, Me.RegressionCalculatorToolStripMenuItem, Me.HistoricalDataUtilityToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'OptionCalculatorToolStripMenuItem1
        '
        Me.OptionCalculatorToolStripMenuItem1.Name = "OptionCalculatorToolStripMenuItem1"
        Me.OptionCalculatorToolStripMenuItem1.Size = New System.Drawing.Size(207, 22)
        Me.OptionCalculatorToolStripMenuItem1.Text = "Option Calculator"
        '
        'RegressionCalculatorToolStripMenuItem
        '
        Me.RegressionCalculatorToolStripMenuItem.Name = "RegressionCalculatorToolStripMenuItem"
        Me.RegressionCalculatorToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.RegressionCalculatorToolStripMenuItem.Text = "Regression Calculator"
        '
        'HistoricalDataUtilityToolStripMenuItem
        '
        Me.HistoricalDataUtilityToolStripMenuItem.Name = "HistoricalDataUtilityToolStripMenuItem"
        Me.HistoricalDataUtilityToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.HistoricalDataUtilityToolStripMenuItem.Text = "Historical Economic Data"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.BoldFontToolStripMenuItem, Me.DefaultScreenLayoutToolStripMenuItem, Me.SaveLayoutToolStripMenuItem, Me.RestoreLayoutToolStripMenuItem, Me.ToolStripSeparator13, Me.DownloadDataAsyncronouslyToolStripMenuItem, Me.ProcessDataAsynchronouslyToolStripMenuItem, Me.UseIEProxyWhenDownloadingToolStripMenuItem, Me.ScreenCaptureToolStripMenuItem, Me.ToolStripSeparator20, Me.DeleteTemporaryFilesToolStripMenuItem, Me.AutofitToolStripMenuItem, Me.ToolStripSeparator9, Me.ChangePasswordToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(243, 6)
        '
        'BoldFontToolStripMenuItem
        '
        Me.BoldFontToolStripMenuItem.Checked = True
        Me.BoldFontToolStripMenuItem.CheckOnClick = True
        Me.BoldFontToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BoldFontToolStripMenuItem.Name = "BoldFontToolStripMenuItem"
        Me.BoldFontToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.BoldFontToolStripMenuItem.Text = "Bold Font"
        '
        'DefaultScreenLayoutToolStripMenuItem
        '
        Me.DefaultScreenLayoutToolStripMenuItem.Name = "DefaultScreenLayoutToolStripMenuItem"
        Me.DefaultScreenLayoutToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DefaultScreenLayoutToolStripMenuItem.Text = "Default Layout"
        '
        'SaveLayoutToolStripMenuItem
        '
        Me.SaveLayoutToolStripMenuItem.Name = "SaveLayoutToolStripMenuItem"
        Me.SaveLayoutToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SaveLayoutToolStripMenuItem.Text = "Save Layout"
        '
        'RestoreLayoutToolStripMenuItem
        '
        Me.RestoreLayoutToolStripMenuItem.Name = "RestoreLayoutToolStripMenuItem"
        Me.RestoreLayoutToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.RestoreLayoutToolStripMenuItem.Text = "Restore Saved Layout"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(243, 6)
        '
        'DownloadDataAsyncronouslyToolStripMenuItem
        '
        Me.DownloadDataAsyncronouslyToolStripMenuItem.Checked = True
        Me.DownloadDataAsyncronouslyToolStripMenuItem.CheckOnClick = True
        Me.DownloadDataAsyncronouslyToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DownloadDataAsyncronouslyToolStripMenuItem.Name = "DownloadDataAsyncronouslyToolStripMenuItem"
        Me.DownloadDataAsyncronouslyToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DownloadDataAsyncronouslyToolStripMenuItem.Text = "Download Data  Asynchronously"
        '
        'ProcessDataAsynchronouslyToolStripMenuItem
        '
        Me.ProcessDataAsynchronouslyToolStripMenuItem.Checked = True
        Me.ProcessDataAsynchronouslyToolStripMenuItem.CheckOnClick = True
        Me.ProcessDataAsynchronouslyToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ProcessDataAsynchronouslyToolStripMenuItem.Name = "ProcessDataAsynchronouslyToolStripMenuItem"
        Me.ProcessDataAsynchronouslyToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ProcessDataAsynchronouslyToolStripMenuItem.Text = "Process Data Asynchronously"
        '
        'UseIEProxyWhenDownloadingToolStripMenuItem
        '
        Me.UseIEProxyWhenDownloadingToolStripMenuItem.Name = "UseIEProxyWhenDownloadingToolStripMenuItem"
        Me.UseIEProxyWhenDownloadingToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.UseIEProxyWhenDownloadingToolStripMenuItem.Text = "Use IE Proxy when Downloading"
        '
        'ScreenCaptureToolStripMenuItem
        '
        Me.ScreenCaptureToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToClipboardToolStripMenuItem, Me.ToFileToolStripMenuItem})
        Me.ScreenCaptureToolStripMenuItem.Name = "ScreenCaptureToolStripMenuItem"
        Me.ScreenCaptureToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ScreenCaptureToolStripMenuItem.Text = "Screen Capture"
        Me.ScreenCaptureToolStripMenuItem.Visible = False
        '
        'ToClipboardToolStripMenuItem
        '
        Me.ToClipboardToolStripMenuItem.Name = "ToClipboardToolStripMenuItem"
        Me.ToClipboardToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ToClipboardToolStripMenuItem.Text = "To Clipboard"
        '
        'ToFileToolStripMenuItem
        '
        Me.ToFileToolStripMenuItem.Name = "ToFileToolStripMenuItem"
        Me.ToFileToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ToFileToolStripMenuItem.Text = "To File"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(243, 6)
        '
        'DeleteTemporaryFilesToolStripMenuItem
        '
        Me.DeleteTemporaryFilesToolStripMenuItem.Name = "DeleteTemporaryFilesToolStripMenuItem"
        Me.DeleteTemporaryFilesToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.DeleteTemporaryFilesToolStripMenuItem.Text = "Delete Temporary Files"
        '
        'AutofitToolStripMenuItem
        '
        Me.AutofitToolStripMenuItem.Name = "AutofitToolStripMenuItem"
        Me.AutofitToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.AutofitToolStripMenuItem.Text = "Autofit Columns"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(243, 6)
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ChangePasswordToolStripMenuItem.Text = "Change Password"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuideToValuationTutorToolStripMenuItem, Me.ValuationTutorcomToolStripMenuItem, Me.ToolStripSeparator18, Me.AboutValuationTutorToolStripMenuItem, Me.LoadSequenceToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'GuideToValuationTutorToolStripMenuItem
        '
        Me.GuideToValuationTutorToolStripMenuItem.Name = "GuideToValuationTutorToolStripMenuItem"
        Me.GuideToValuationTutorToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.GuideToValuationTutorToolStripMenuItem.Text = "Valuation Tutor Help"
        '
        'ValuationTutorcomToolStripMenuItem
        '
        Me.ValuationTutorcomToolStripMenuItem.Name = "ValuationTutorcomToolStripMenuItem"
        Me.ValuationTutorcomToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.ValuationTutorcomToolStripMenuItem.Text = "ValuationTutor.example"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(189, 6)
        '
        'AboutValuationTutorToolStripMenuItem
        '
        Me.AboutValuationTutorToolStripMenuItem.Name = "AboutValuationTutorToolStripMenuItem"
        Me.AboutValuationTutorToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.AboutValuationTutorToolStripMenuItem.Text = "&About Valuation Tutor"
        '
        'LoadSequenceToolStripMenuItem
        '
        Me.LoadSequenceToolStripMenuItem.Name = "LoadSequenceToolStripMenuItem"
        Me.LoadSequenceToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.LoadSequenceToolStripMenuItem.Text = "Load Sequence"
        '
        'frmValuation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 574)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.splitUpDown)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmValuation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GARRERIA Valuation Tutor"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitUpDown.Panel1.ResumeLayout(False)
        Me.splitUpDown.Panel2.ResumeLayout(False)
        Me.splitUpDown.ResumeLayout(False)
        Me.splitTop.Panel1.ResumeLayout(False)
        Me.splitTop.Panel2.ResumeLayout(False)
        Me.splitTop.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.splitTextbook.Panel1.ResumeLayout(False)
        Me.splitTextbook.Panel2.ResumeLayout(False)
        Me.splitTextbook.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.splitBottom.Panel1.ResumeLayout(False)
        Me.splitBottom.Panel2.ResumeLayout(False)
        Me.splitBottom.ResumeLayout(False)
        Me.splitBottomViewers.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
