<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewer))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblHome = New System.Windows.Forms.Label
        Me.lblFindRight = New System.Windows.Forms.Label
        Me.lblStop = New System.Windows.Forms.Label
        Me.lblRefresh = New System.Windows.Forms.Label
        Me.lblForward = New System.Windows.Forms.Label
        Me.lblBack = New System.Windows.Forms.Label
        Me.lblPrint = New System.Windows.Forms.Label
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.dg = New System.Windows.Forms.DataGridView
        Me.tbEdgar = New System.Windows.Forms.TabControl
        Me.tpNumeric = New System.Windows.Forms.TabPage
        Me.tpHTML = New System.Windows.Forms.TabPage
        Me.browserSEC = New System.Windows.Forms.WebBrowser
        Me.Label1 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopySelectionWithoutHeadersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopySelectionWithHeadersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HideTextbookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreTextbookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.DuplicateThisWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.RefreshGARRERIAIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteTemporaryFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlwaysOnTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.splitOuter = New System.Windows.Forms.SplitContainer
        Me.SplitGrid = New System.Windows.Forms.SplitContainer
        Me.lblStockViewed = New System.Windows.Forms.Label
        Me.chkTickers = New System.Windows.Forms.CheckBox
        Me.btnViewExcel = New System.Windows.Forms.Button
        Me.cmbName1 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbDate1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbForm1 = New System.Windows.Forms.ComboBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbTextbook = New System.Windows.Forms.TabPage
        Me.splitBrowser = New System.Windows.Forms.SplitContainer
        Me.browserRight = New System.Windows.Forms.WebBrowser
        Me.tbCollector = New System.Windows.Forms.TabPage
        Me.splitCollector = New System.Windows.Forms.SplitContainer
        Me.btnColDelRow = New System.Windows.Forms.Button
        Me.btnColAutofit = New System.Windows.Forms.Button
        Me.btnColRowDown = New System.Windows.Forms.Button
        Me.btnColRowUp = New System.Windows.Forms.Button
        Me.btnColCopy = New System.Windows.Forms.Button
        Me.btnColClear = New System.Windows.Forms.Button
        Me.dgCollect = New System.Windows.Forms.DataGridView
        Me.lblStatus1 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsMnuFieldSelected = New System.Windows.Forms.ToolStripMenuItem
        Me.TransferToCollectorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.UseAlternateServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbEdgar.SuspendLayout()
        Me.tpNumeric.SuspendLayout()
        Me.tpHTML.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.splitOuter.Panel1.SuspendLayout()
        Me.splitOuter.Panel2.SuspendLayout()
        Me.splitOuter.SuspendLayout()
        Me.SplitGrid.Panel1.SuspendLayout()
        Me.SplitGrid.Panel2.SuspendLayout()
        Me.SplitGrid.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tbTextbook.SuspendLayout()
        Me.splitBrowser.Panel1.SuspendLayout()
        Me.splitBrowser.Panel2.SuspendLayout()
        Me.splitBrowser.SuspendLayout()
        Me.tbCollector.SuspendLayout()
        Me.splitCollector.Panel1.SuspendLayout()
        Me.splitCollector.Panel2.SuspendLayout()
        Me.splitCollector.SuspendLayout()
        CType(Me.dgCollect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHome
        '
        Me.lblHome.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblHome.Image = CType(resources.GetObject("lblHome.Image"), System.Drawing.Image)
        Me.lblHome.Location = New System.Drawing.Point(46, 32)
        Me.lblHome.Name = "lblHome"
        Me.lblHome.Size = New System.Drawing.Size(32, 20)
        Me.lblHome.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.lblHome, "Valuation Tutor Textbook Home")
        '
        'lblFindRight
        '
        Me.lblFindRight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFindRight.Image = CType(resources.GetObject("lblFindRight.Image"), System.Drawing.Image)
        Me.lblFindRight.Location = New System.Drawing.Point(244, 32)
        Me.lblFindRight.Name = "lblFindRight"
        Me.lblFindRight.Size = New System.Drawing.Size(40, 25)
        Me.lblFindRight.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.lblFindRight, "Find on Page")
        '
        'lblStop
        '
        Me.lblStop.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblStop.Image = CType(resources.GetObject("lblStop.Image"), System.Drawing.Image)
        Me.lblStop.Location = New System.Drawing.Point(205, 32)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(29, 22)
        Me.lblStop.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.lblStop, "Stop")
        '
        'lblRefresh
        '
        Me.lblRefresh.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRefresh.Image = CType(resources.GetObject("lblRefresh.Image"), System.Drawing.Image)
        Me.lblRefresh.Location = New System.Drawing.Point(166, 32)
        Me.lblRefresh.Name = "lblRefresh"
        Me.lblRefresh.Size = New System.Drawing.Size(29, 22)
        Me.lblRefresh.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.lblRefresh, "Refresh")
        '
        'lblForward
        '
        Me.lblForward.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblForward.Image = CType(resources.GetObject("lblForward.Image"), System.Drawing.Image)
        Me.lblForward.Location = New System.Drawing.Point(127, 32)
        Me.lblForward.Name = "lblForward"
        Me.lblForward.Size = New System.Drawing.Size(29, 22)
        Me.lblForward.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.lblForward, "Forward")
        '
        'lblBack
        '
        Me.lblBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblBack.Image = CType(resources.GetObject("lblBack.Image"), System.Drawing.Image)
        Me.lblBack.Location = New System.Drawing.Point(88, 32)
        Me.lblBack.Name = "lblBack"
        Me.lblBack.Size = New System.Drawing.Size(29, 22)
        Me.lblBack.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.lblBack, "Back")
        '
        'lblPrint
        '
        Me.lblPrint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPrint.Image = CType(resources.GetObject("lblPrint.Image"), System.Drawing.Image)
        Me.lblPrint.Location = New System.Drawing.Point(294, 32)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(32, 22)
        Me.lblPrint.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.lblPrint, "Print Page")
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(545, 6)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(20, 21)
        Me.btnSearch.TabIndex = 15
        Me.btnSearch.Text = "?"
        Me.ToolTip1.SetToolTip(Me.btnSearch, "Find Stock")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'txtFind
        '
        Me.txtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtFind.Location = New System.Drawing.Point(434, 7)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(105, 20)
        Me.txtFind.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.txtFind, "Enter beginning of stock name or ticker")
        '
        'dg
        '
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg.Location = New System.Drawing.Point(3, 3)
        Me.dg.Name = "dg"
        Me.dg.ShowCellToolTips = False
        Me.dg.Size = New System.Drawing.Size(570, 329)
        Me.dg.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dg, "Double Click on a row to transfer it to the data collector.  You can also select " & _
                "multiple rows (CTRL-click) and then Right Click to send selected rows to the Dat" & _
                "a Collector.")
        '
        'tbEdgar
        '
        Me.tbEdgar.Controls.Add(Me.tpNumeric)
        Me.tbEdgar.Controls.Add(Me.tpHTML)
        Me.tbEdgar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbEdgar.Location = New System.Drawing.Point(0, 0)
        Me.tbEdgar.Name = "tbEdgar"
        Me.tbEdgar.SelectedIndex = 0
        Me.tbEdgar.Size = New System.Drawing.Size(584, 361)
        Me.tbEdgar.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.tbEdgar, "Select Rows and Right Click to Collect Data.  Double click to collect a single ro" & _
                "w.")
        '
        'tpNumeric
        '
        Me.tpNumeric.Controls.Add(Me.dg)
        Me.tpNumeric.Location = New System.Drawing.Point(4, 22)
        Me.tpNumeric.Name = "tpNumeric"
        Me.tpNumeric.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNumeric.Size = New System.Drawing.Size(576, 335)
        Me.tpNumeric.TabIndex = 0
        Me.tpNumeric.Text = "Financial Report"
        Me.tpNumeric.UseVisualStyleBackColor = True
        '
        'tpHTML
        '
        Me.tpHTML.Controls.Add(Me.browserSEC)
        Me.tpHTML.Location = New System.Drawing.Point(4, 22)
        Me.tpHTML.Name = "tpHTML"
        Me.tpHTML.Padding = New System.Windows.Forms.Padding(3)
        Me.tpHTML.Size = New System.Drawing.Size(576, 335)
        Me.tpHTML.TabIndex = 1
        Me.tpHTML.Text = "Complete Filing"
        Me.tpHTML.UseVisualStyleBackColor = True
        '
        'browserSEC
        '
        Me.browserSEC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.browserSEC.Location = New System.Drawing.Point(3, 3)
        Me.browserSEC.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browserSEC.Name = "browserSEC"
        Me.browserSEC.ScriptErrorsSuppressed = True
        Me.browserSEC.Size = New System.Drawing.Size(570, 329)
        Me.browserSEC.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Select Stock"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1037, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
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
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyAllToolStripMenuItem, Me.CopySelectionWithoutHeadersToolStripMenuItem, Me.CopySelectionWithHeadersToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CopyAllToolStripMenuItem
        '
        Me.CopyAllToolStripMenuItem.Name = "CopyAllToolStripMenuItem"
        Me.CopyAllToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.CopyAllToolStripMenuItem.Text = "Copy &All"
        '
        'CopySelectionWithoutHeadersToolStripMenuItem
        '
        Me.CopySelectionWithoutHeadersToolStripMenuItem.Name = "CopySelectionWithoutHeadersToolStripMenuItem"
        Me.CopySelectionWithoutHeadersToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.CopySelectionWithoutHeadersToolStripMenuItem.Text = "Copy Selection Without Headers"
        '
        'CopySelectionWithHeadersToolStripMenuItem
        '
        Me.CopySelectionWithHeadersToolStripMenuItem.Name = "CopySelectionWithHeadersToolStripMenuItem"
        Me.CopySelectionWithHeadersToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.CopySelectionWithHeadersToolStripMenuItem.Text = "Copy Selection with Headers"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HideTextbookToolStripMenuItem, Me.RestoreTextbookToolStripMenuItem, Me.ToolStripSeparator1, Me.DuplicateThisWindowToolStripMenuItem, Me.ToolStripSeparator2, Me.RefreshGARRERIAIndexToolStripMenuItem, Me.ToolStripSeparator3, Me.DeleteTemporaryFilesToolStripMenuItem, Me.AlwaysOnTopToolStripMenuItem, Me.ToolStripSeparator4, Me.UseAlternateServerToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'HideTextbookToolStripMenuItem
        '
        Me.HideTextbookToolStripMenuItem.Name = "HideTextbookToolStripMenuItem"
        Me.HideTextbookToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.HideTextbookToolStripMenuItem.Text = "&Hide Right Panel"
        '
        'RestoreTextbookToolStripMenuItem
        '
        Me.RestoreTextbookToolStripMenuItem.Name = "RestoreTextbookToolStripMenuItem"
        Me.RestoreTextbookToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.RestoreTextbookToolStripMenuItem.Text = "&Restore Right Panel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'DuplicateThisWindowToolStripMenuItem
        '
        Me.DuplicateThisWindowToolStripMenuItem.Name = "DuplicateThisWindowToolStripMenuItem"
        Me.DuplicateThisWindowToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.DuplicateThisWindowToolStripMenuItem.Text = "&Duplicate this Window"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(191, 6)
        '
        'RefreshGARRERIAIndexToolStripMenuItem
        '
        Me.RefreshGARRERIAIndexToolStripMenuItem.Name = "RefreshGARRERIAIndexToolStripMenuItem"
        Me.RefreshGARRERIAIndexToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.RefreshGARRERIAIndexToolStripMenuItem.Text = "Refresh &GARRERIA Index"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(191, 6)
        '
        'DeleteTemporaryFilesToolStripMenuItem
        '
        Me.DeleteTemporaryFilesToolStripMenuItem.Name = "DeleteTemporaryFilesToolStripMenuItem"
        Me.DeleteTemporaryFilesToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.DeleteTemporaryFilesToolStripMenuItem.Text = "&Delete Temporary Files"
        '
        'AlwaysOnTopToolStripMenuItem
        '
        Me.AlwaysOnTopToolStripMenuItem.Name = "AlwaysOnTopToolStripMenuItem"
        Me.AlwaysOnTopToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AlwaysOnTopToolStripMenuItem.Text = "&Always on Top"
        '
        'splitOuter
        '
        Me.splitOuter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitOuter.Location = New System.Drawing.Point(10, 32)
        Me.splitOuter.Name = "splitOuter"
        '
        'splitOuter.Panel1
        '
        Me.splitOuter.Panel1.Controls.Add(Me.SplitGrid)
        '
        'splitOuter.Panel2
        '
        Me.splitOuter.Panel2.Controls.Add(Me.TabControl1)
        Me.splitOuter.Size = New System.Drawing.Size(1003, 485)
        Me.splitOuter.SplitterDistance = 590
        Me.splitOuter.TabIndex = 1
        '
        'SplitGrid
        '
        Me.SplitGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitGrid.Location = New System.Drawing.Point(0, 0)
        Me.SplitGrid.Name = "SplitGrid"
        Me.SplitGrid.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitGrid.Panel1
        '
        Me.SplitGrid.Panel1.AutoScroll = True
        Me.SplitGrid.Panel1.Controls.Add(Me.lblStockViewed)
        Me.SplitGrid.Panel1.Controls.Add(Me.chkTickers)
        Me.SplitGrid.Panel1.Controls.Add(Me.txtFind)
        Me.SplitGrid.Panel1.Controls.Add(Me.btnSearch)
        Me.SplitGrid.Panel1.Controls.Add(Me.btnViewExcel)
        Me.SplitGrid.Panel1.Controls.Add(Me.cmbName1)
        Me.SplitGrid.Panel1.Controls.Add(Me.Label3)
        Me.SplitGrid.Panel1.Controls.Add(Me.cmbDate1)
        Me.SplitGrid.Panel1.Controls.Add(Me.Label2)
        Me.SplitGrid.Panel1.Controls.Add(Me.cmbForm1)
        Me.SplitGrid.Panel1.Controls.Add(Me.Label1)
        '
        'SplitGrid.Panel2
        '
        Me.SplitGrid.Panel2.Controls.Add(Me.tbEdgar)
        Me.SplitGrid.Size = New System.Drawing.Size(586, 481)
        Me.SplitGrid.SplitterDistance = 114
        Me.SplitGrid.TabIndex = 1
        '
        'lblStockViewed
        '
        Me.lblStockViewed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStockViewed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStockViewed.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStockViewed.Location = New System.Drawing.Point(0, 95)
        Me.lblStockViewed.Name = "lblStockViewed"
        Me.lblStockViewed.Size = New System.Drawing.Size(584, 17)
        Me.lblStockViewed.TabIndex = 18
        Me.lblStockViewed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkTickers
        '
        Me.chkTickers.AutoSize = True
        Me.chkTickers.Checked = True
        Me.chkTickers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTickers.Location = New System.Drawing.Point(452, 34)
        Me.chkTickers.Name = "chkTickers"
        Me.chkTickers.Size = New System.Drawing.Size(98, 17)
        Me.chkTickers.TabIndex = 17
        Me.chkTickers.Text = "Search Tickers"
        Me.chkTickers.UseVisualStyleBackColor = True
        '
        'btnViewExcel
        '
        Me.btnViewExcel.Enabled = False
        Me.btnViewExcel.Location = New System.Drawing.Point(434, 55)
        Me.btnViewExcel.Name = "btnViewExcel"
        Me.btnViewExcel.Size = New System.Drawing.Size(131, 21)
        Me.btnViewExcel.TabIndex = 14
        Me.btnViewExcel.Text = "View Excel Document"
        Me.btnViewExcel.UseVisualStyleBackColor = True
        '
        'cmbName1
        '
        Me.cmbName1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbName1.FormattingEnabled = True
        Me.cmbName1.Location = New System.Drawing.Point(99, 7)
        Me.cmbName1.Name = "cmbName1"
        Me.cmbName1.Size = New System.Drawing.Size(329, 21)
        Me.cmbName1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Select Statement"
        '
        'cmbDate1
        '
        Me.cmbDate1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDate1.FormattingEnabled = True
        Me.cmbDate1.Location = New System.Drawing.Point(99, 31)
        Me.cmbDate1.Name = "cmbDate1"
        Me.cmbDate1.Size = New System.Drawing.Size(329, 21)
        Me.cmbDate1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Filing Date"
        '
        'cmbForm1
        '
        Me.cmbForm1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbForm1.FormattingEnabled = True
        Me.cmbForm1.Location = New System.Drawing.Point(99, 55)
        Me.cmbForm1.Name = "cmbForm1"
        Me.cmbForm1.Size = New System.Drawing.Size(329, 21)
        Me.cmbForm1.TabIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbTextbook)
        Me.TabControl1.Controls.Add(Me.tbCollector)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(405, 481)
        Me.TabControl1.TabIndex = 1
        '
        'tbTextbook
        '
        Me.tbTextbook.Controls.Add(Me.splitBrowser)
        Me.tbTextbook.Location = New System.Drawing.Point(4, 22)
        Me.tbTextbook.Name = "tbTextbook"
        Me.tbTextbook.Padding = New System.Windows.Forms.Padding(3)
        Me.tbTextbook.Size = New System.Drawing.Size(397, 455)
        Me.tbTextbook.TabIndex = 0
        Me.tbTextbook.Text = "Textbook"
        Me.tbTextbook.UseVisualStyleBackColor = True
        '
        'splitBrowser
        '
        Me.splitBrowser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitBrowser.Location = New System.Drawing.Point(3, 3)
        Me.splitBrowser.Name = "splitBrowser"
        Me.splitBrowser.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitBrowser.Panel1
        '
        Me.splitBrowser.Panel1.Controls.Add(Me.lblPrint)
        Me.splitBrowser.Panel1.Controls.Add(Me.lblHome)
        Me.splitBrowser.Panel1.Controls.Add(Me.lblFindRight)
        Me.splitBrowser.Panel1.Controls.Add(Me.lblStop)
        Me.splitBrowser.Panel1.Controls.Add(Me.lblRefresh)
        Me.splitBrowser.Panel1.Controls.Add(Me.lblForward)
        Me.splitBrowser.Panel1.Controls.Add(Me.lblBack)
        '
        'splitBrowser.Panel2
        '
        Me.splitBrowser.Panel2.Controls.Add(Me.browserRight)
        Me.splitBrowser.Size = New System.Drawing.Size(391, 449)
        Me.splitBrowser.SplitterDistance = 96
        Me.splitBrowser.TabIndex = 0
        '
        'browserRight
        '
        Me.browserRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.browserRight.Location = New System.Drawing.Point(0, 0)
        Me.browserRight.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browserRight.Name = "browserRight"
        Me.browserRight.Size = New System.Drawing.Size(387, 345)
        Me.browserRight.TabIndex = 0
        '
        'tbCollector
        '
        Me.tbCollector.Controls.Add(Me.splitCollector)
        Me.tbCollector.Location = New System.Drawing.Point(4, 22)
        Me.tbCollector.Name = "tbCollector"
        Me.tbCollector.Padding = New System.Windows.Forms.Padding(3)
        Me.tbCollector.Size = New System.Drawing.Size(397, 455)
        Me.tbCollector.TabIndex = 2
        Me.tbCollector.Text = "Data Collector"
        Me.tbCollector.UseVisualStyleBackColor = True
        '
        'splitCollector
        '
        Me.splitCollector.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitCollector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitCollector.Location = New System.Drawing.Point(3, 3)
        Me.splitCollector.Name = "splitCollector"
        Me.splitCollector.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitCollector.Panel1
        '
        Me.splitCollector.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.splitCollector.Panel1.Controls.Add(Me.btnColDelRow)
        Me.splitCollector.Panel1.Controls.Add(Me.btnColAutofit)
        Me.splitCollector.Panel1.Controls.Add(Me.btnColRowDown)
        Me.splitCollector.Panel1.Controls.Add(Me.btnColRowUp)
        Me.splitCollector.Panel1.Controls.Add(Me.btnColCopy)
        Me.splitCollector.Panel1.Controls.Add(Me.btnColClear)
        '
        'splitCollector.Panel2
        '
        Me.splitCollector.Panel2.Controls.Add(Me.dgCollect)
        Me.splitCollector.Size = New System.Drawing.Size(391, 449)
        Me.splitCollector.SplitterDistance = 130
        Me.splitCollector.TabIndex = 0
        '
        'btnColDelRow
        '
        Me.btnColDelRow.Location = New System.Drawing.Point(245, 5)
        Me.btnColDelRow.Name = "btnColDelRow"
        Me.btnColDelRow.Size = New System.Drawing.Size(104, 23)
        Me.btnColDelRow.TabIndex = 6
        Me.btnColDelRow.Text = "Delete Row"
        Me.btnColDelRow.UseVisualStyleBackColor = True
        '
        'btnColAutofit
        '
        Me.btnColAutofit.Location = New System.Drawing.Point(245, 29)
        Me.btnColAutofit.Name = "btnColAutofit"
        Me.btnColAutofit.Size = New System.Drawing.Size(104, 23)
        Me.btnColAutofit.TabIndex = 5
        Me.btnColAutofit.Text = "Autofit Widths"
        Me.btnColAutofit.UseVisualStyleBackColor = True
        '
        'btnColRowDown
        '
        Me.btnColRowDown.Location = New System.Drawing.Point(124, 29)
        Me.btnColRowDown.Name = "btnColRowDown"
        Me.btnColRowDown.Size = New System.Drawing.Size(104, 23)
        Me.btnColRowDown.TabIndex = 4
        Me.btnColRowDown.Text = "Move Row Down"
        Me.btnColRowDown.UseVisualStyleBackColor = True
        '
        'btnColRowUp
        '
        Me.btnColRowUp.Location = New System.Drawing.Point(124, 5)
        Me.btnColRowUp.Name = "btnColRowUp"
        Me.btnColRowUp.Size = New System.Drawing.Size(104, 23)
        Me.btnColRowUp.TabIndex = 3
        Me.btnColRowUp.Text = "Move Row Up"
        Me.btnColRowUp.UseVisualStyleBackColor = True
        '
        'btnColCopy
        '
        Me.btnColCopy.Location = New System.Drawing.Point(3, 5)
        Me.btnColCopy.Name = "btnColCopy"
        Me.btnColCopy.Size = New System.Drawing.Size(104, 23)
        Me.btnColCopy.TabIndex = 1
        Me.btnColCopy.Text = "Copy All"
        Me.btnColCopy.UseVisualStyleBackColor = True
        '
        'btnColClear
        '
        Me.btnColClear.Location = New System.Drawing.Point(3, 29)
        Me.btnColClear.Name = "btnColClear"
        Me.btnColClear.Size = New System.Drawing.Size(104, 23)
        Me.btnColClear.TabIndex = 0
        Me.btnColClear.Text = "Clear All"
        Me.btnColClear.UseVisualStyleBackColor = True
        '
        'dgCollect
        '
        Me.dgCollect.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCollect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCollect.Location = New System.Drawing.Point(0, 0)
        Me.dgCollect.Name = "dgCollect"
        Me.dgCollect.Size = New System.Drawing.Size(387, 311)
        Me.dgCollect.TabIndex = 0
        '
        'lblStatus1
        '
        Me.lblStatus1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStatus1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus1.Location = New System.Drawing.Point(0, 532)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(1037, 27)
        Me.lblStatus1.TabIndex = 13
        Me.lblStatus1.Text = "Status"
        Me.lblStatus1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuFieldSelected, Me.TransferToCollectorToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(183, 48)
        '
        'tsMnuFieldSelected
        '
        Me.tsMnuFieldSelected.Name = "tsMnuFieldSelected"
        Me.tsMnuFieldSelected.Size = New System.Drawing.Size(182, 22)
        Me.tsMnuFieldSelected.Text = "Extract to Field"
        '
        'TransferToCollectorToolStripMenuItem
        '
        Me.TransferToCollectorToolStripMenuItem.Name = "TransferToCollectorToolStripMenuItem"
        Me.TransferToCollectorToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.TransferToCollectorToolStripMenuItem.Text = "Transfer to Collector"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(191, 6)
        '
        'UseAlternateServerToolStripMenuItem
        '
        Me.UseAlternateServerToolStripMenuItem.Name = "UseAlternateServerToolStripMenuItem"
        Me.UseAlternateServerToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.UseAlternateServerToolStripMenuItem.Text = "Use Alternate Server"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.AboutToolStripMenuItem.Text = "&About Valuation Tutor"
        '
        'frmViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1037, 559)
        Me.Controls.Add(Me.splitOuter)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lblStatus1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmViewer"
        Me.Text = "View SEC Filings"
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbEdgar.ResumeLayout(False)
        Me.tpNumeric.ResumeLayout(False)
        Me.tpHTML.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.splitOuter.Panel1.ResumeLayout(False)
        Me.splitOuter.Panel2.ResumeLayout(False)
        Me.splitOuter.ResumeLayout(False)
        Me.SplitGrid.Panel1.ResumeLayout(False)
        Me.SplitGrid.Panel1.PerformLayout()
        Me.SplitGrid.Panel2.ResumeLayout(False)
        Me.SplitGrid.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tbTextbook.ResumeLayout(False)
        Me.splitBrowser.Panel1.ResumeLayout(False)
        Me.splitBrowser.Panel2.ResumeLayout(False)
        Me.splitBrowser.ResumeLayout(False)
        Me.tbCollector.ResumeLayout(False)
        Me.splitCollector.Panel1.ResumeLayout(False)
        Me.splitCollector.Panel2.ResumeLayout(False)
        Me.splitCollector.ResumeLayout(False)
        CType(Me.dgCollect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitOuter As System.Windows.Forms.SplitContainer
    Friend WithEvents cmbName1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbForm1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDate1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitGrid As System.Windows.Forms.SplitContainer
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents splitBrowser As System.Windows.Forms.SplitContainer
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents lblHome As System.Windows.Forms.Label
    Friend WithEvents lblFindRight As System.Windows.Forms.Label
    Friend WithEvents lblStop As System.Windows.Forms.Label
    Friend WithEvents lblRefresh As System.Windows.Forms.Label
    Friend WithEvents lblForward As System.Windows.Forms.Label
    Friend WithEvents lblBack As System.Windows.Forms.Label
    Friend WithEvents browserRight As System.Windows.Forms.WebBrowser
    Friend WithEvents btnViewExcel As System.Windows.Forms.Button
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkTickers As System.Windows.Forms.CheckBox
    Friend WithEvents tbEdgar As System.Windows.Forms.TabControl
    Friend WithEvents tpNumeric As System.Windows.Forms.TabPage
    Friend WithEvents tpHTML As System.Windows.Forms.TabPage
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshGARRERIAIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents browserSEC As System.Windows.Forms.WebBrowser
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideTextbookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreTextbookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DuplicateThisWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblStockViewed As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteTemporaryFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectionWithoutHeadersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectionWithHeadersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AlwaysOnTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbTextbook As System.Windows.Forms.TabPage
    Friend WithEvents tsMnuFieldSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferToCollectorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbCollector As System.Windows.Forms.TabPage
    Friend WithEvents splitCollector As System.Windows.Forms.SplitContainer
    Friend WithEvents dgCollect As System.Windows.Forms.DataGridView
    Friend WithEvents btnColRowDown As System.Windows.Forms.Button
    Friend WithEvents btnColRowUp As System.Windows.Forms.Button
    Friend WithEvents btnColCopy As System.Windows.Forms.Button
    Friend WithEvents btnColClear As System.Windows.Forms.Button
    Friend WithEvents btnColDelRow As System.Windows.Forms.Button
    Friend WithEvents btnColAutofit As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UseAlternateServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
