<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupportLinks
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupportLinks))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenSavedListOfTickersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveListOfTickersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlwaysVisibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteTickerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvSupport = New System.Windows.Forms.TreeView()
        Me.wbTips = New System.Windows.Forms.WebBrowser()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblFind = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.lblTipsSearch = New System.Windows.Forms.Label()
        Me.lblTipsStop = New System.Windows.Forms.Label()
        Me.lblTipsRefresh = New System.Windows.Forms.Label()
        Me.cmbTipsURL = New System.Windows.Forms.ComboBox()
        Me.lblTipsFwd = New System.Windows.Forms.Label()
        Me.lblTipsBack = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbFilingType = New System.Windows.Forms.ComboBox()
        Me.btnAdvanced = New System.Windows.Forms.Button()
        Me.cmbTicker = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSecurity = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnOK1 = New System.Windows.Forms.Button()
        Me.btnTickerOK = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbTickerTypes = New System.Windows.Forms.ComboBox()
        Me.txtTicker = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(980, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenSavedListOfTickersToolStripMenuItem, Me.SaveListOfTickersToolStripMenuItem, Me.ToolStripSeparator1, Me.CloseToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'OpenSavedListOfTickersToolStripMenuItem
        '
        Me.OpenSavedListOfTickersToolStripMenuItem.Name = "OpenSavedListOfTickersToolStripMenuItem"
        Me.OpenSavedListOfTickersToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.OpenSavedListOfTickersToolStripMenuItem.Text = "Open Saved List of Tickers"
        '
        'SaveListOfTickersToolStripMenuItem
        '
        Me.SaveListOfTickersToolStripMenuItem.Name = "SaveListOfTickersToolStripMenuItem"
        Me.SaveListOfTickersToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.SaveListOfTickersToolStripMenuItem.Text = "Save List of Tickers"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(209, 6)
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.CloseToolStripMenuItem.Text = "&Close"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlwaysVisibleToolStripMenuItem, Me.ToolStripSeparator2, Me.DeleteTickerToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'AlwaysVisibleToolStripMenuItem
        '
        Me.AlwaysVisibleToolStripMenuItem.Checked = True
        Me.AlwaysVisibleToolStripMenuItem.CheckOnClick = True
        Me.AlwaysVisibleToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AlwaysVisibleToolStripMenuItem.Name = "AlwaysVisibleToolStripMenuItem"
        Me.AlwaysVisibleToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AlwaysVisibleToolStripMenuItem.Text = "Always Visible"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(145, 6)
        '
        'DeleteTickerToolStripMenuItem
        '
        Me.DeleteTickerToolStripMenuItem.Name = "DeleteTickerToolStripMenuItem"
        Me.DeleteTickerToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.DeleteTickerToolStripMenuItem.Text = "Delete Ticker"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Location = New System.Drawing.Point(12, 148)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvSupport)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.wbTips)
        Me.SplitContainer1.Size = New System.Drawing.Size(385, 174)
        Me.SplitContainer1.SplitterDistance = 128
        Me.SplitContainer1.TabIndex = 1
        '
        'tvSupport
        '
        Me.tvSupport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tvSupport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSupport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvSupport.ForeColor = System.Drawing.Color.White
        Me.tvSupport.Location = New System.Drawing.Point(0, 0)
        Me.tvSupport.Name = "tvSupport"
        Me.tvSupport.Size = New System.Drawing.Size(124, 170)
        Me.tvSupport.TabIndex = 0
        '
        'wbTips
        '
        Me.wbTips.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTips.Location = New System.Drawing.Point(0, 0)
        Me.wbTips.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTips.Name = "wbTips"
        Me.wbTips.Size = New System.Drawing.Size(249, 170)
        Me.wbTips.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.lblFind)
        Me.Panel5.Controls.Add(Me.lblStatus)
        Me.Panel5.Controls.Add(Me.btnNew)
        Me.Panel5.Controls.Add(Me.lblTipsSearch)
        Me.Panel5.Controls.Add(Me.lblTipsStop)
        Me.Panel5.Controls.Add(Me.lblTipsRefresh)
        Me.Panel5.Controls.Add(Me.cmbTipsURL)
        Me.Panel5.Controls.Add(Me.lblTipsFwd)
        Me.Panel5.Controls.Add(Me.lblTipsBack)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 24)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(980, 43)
        Me.Panel5.TabIndex = 4
        '
        'lblFind
        '
        Me.lblFind.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblFind.Image = CType(resources.GetObject("lblFind.Image"), System.Drawing.Image)
        Me.lblFind.Location = New System.Drawing.Point(626, 7)
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(40, 25)
        Me.lblFind.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.lblFind, "Find on Page")
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(193, 39)
        Me.lblStatus.TabIndex = 7
        '
        'btnNew
        '
        Me.btnNew.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnNew.Location = New System.Drawing.Point(684, 9)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(151, 21)
        Me.btnNew.TabIndex = 7
        Me.btnNew.Text = "View Another Ticker"
        Me.ToolTip1.SetToolTip(Me.btnNew, "Open new window to research another ticker")
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'lblTipsSearch
        '
        Me.lblTipsSearch.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTipsSearch.Image = CType(resources.GetObject("lblTipsSearch.Image"), System.Drawing.Image)
        Me.lblTipsSearch.Location = New System.Drawing.Point(583, 8)
        Me.lblTipsSearch.Name = "lblTipsSearch"
        Me.lblTipsSearch.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsSearch.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.lblTipsSearch, "Google Search")
        '
        'lblTipsStop
        '
        Me.lblTipsStop.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTipsStop.Image = CType(resources.GetObject("lblTipsStop.Image"), System.Drawing.Image)
        Me.lblTipsStop.Location = New System.Drawing.Point(553, 8)
        Me.lblTipsStop.Name = "lblTipsStop"
        Me.lblTipsStop.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsStop.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.lblTipsStop, "Stop")
        '
        'lblTipsRefresh
        '
        Me.lblTipsRefresh.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTipsRefresh.Image = CType(resources.GetObject("lblTipsRefresh.Image"), System.Drawing.Image)
        Me.lblTipsRefresh.Location = New System.Drawing.Point(518, 8)
        Me.lblTipsRefresh.Name = "lblTipsRefresh"
        Me.lblTipsRefresh.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsRefresh.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lblTipsRefresh, "Refresh Page")
        '
        'cmbTipsURL
        '
        Me.cmbTipsURL.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbTipsURL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmbTipsURL.FormattingEnabled = True
        Me.cmbTipsURL.Location = New System.Drawing.Point(281, 8)
        Me.cmbTipsURL.Name = "cmbTipsURL"
        Me.cmbTipsURL.Size = New System.Drawing.Size(231, 21)
        Me.cmbTipsURL.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbTipsURL, "Type URL and hit enter")
        '
        'lblTipsFwd
        '
        Me.lblTipsFwd.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTipsFwd.Image = CType(resources.GetObject("lblTipsFwd.Image"), System.Drawing.Image)
        Me.lblTipsFwd.Location = New System.Drawing.Point(242, 11)
        Me.lblTipsFwd.Name = "lblTipsFwd"
        Me.lblTipsFwd.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsFwd.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.lblTipsFwd, "Forward")
        '
        'lblTipsBack
        '
        Me.lblTipsBack.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTipsBack.Image = CType(resources.GetObject("lblTipsBack.Image"), System.Drawing.Image)
        Me.lblTipsBack.Location = New System.Drawing.Point(207, 11)
        Me.lblTipsBack.Name = "lblTipsBack"
        Me.lblTipsBack.Size = New System.Drawing.Size(29, 22)
        Me.lblTipsBack.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lblTipsBack, "Back")
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cmbFilingType)
        Me.Panel1.Controls.Add(Me.btnAdvanced)
        Me.Panel1.Controls.Add(Me.cmbTicker)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmbSecurity)
        Me.Panel1.Location = New System.Drawing.Point(12, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(516, 58)
        Me.Panel1.TabIndex = 5
        '
        'cmbFilingType
        '
        Me.cmbFilingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilingType.FormattingEnabled = True
        Me.cmbFilingType.Location = New System.Drawing.Point(199, 27)
        Me.cmbFilingType.Name = "cmbFilingType"
        Me.cmbFilingType.Size = New System.Drawing.Size(97, 21)
        Me.cmbFilingType.TabIndex = 8
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Location = New System.Drawing.Point(402, 27)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(94, 22)
        Me.btnAdvanced.TabIndex = 7
        Me.btnAdvanced.Text = "Advanced"
        Me.btnAdvanced.UseVisualStyleBackColor = True
        '
        'cmbTicker
        '
        Me.cmbTicker.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbTicker.FormattingEnabled = True
        Me.cmbTicker.Location = New System.Drawing.Point(72, 27)
        Me.cmbTicker.Name = "cmbTicker"
        Me.cmbTicker.Size = New System.Drawing.Size(109, 21)
        Me.cmbTicker.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(302, 27)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(94, 22)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "Add New Ticker"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(190, 19)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Select Stock from Existing Dataset"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 21)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "New Ticker"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSecurity
        '
        Me.cmbSecurity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSecurity.FormattingEnabled = True
        Me.cmbSecurity.Location = New System.Drawing.Point(199, 3)
        Me.cmbSecurity.Name = "cmbSecurity"
        Me.cmbSecurity.Size = New System.Drawing.Size(297, 21)
        Me.cmbSecurity.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.btnOK1)
        Me.Panel2.Controls.Add(Me.btnTickerOK)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cmbTickerTypes)
        Me.Panel2.Controls.Add(Me.txtTicker)
        Me.Panel2.Location = New System.Drawing.Point(451, 178)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(473, 151)
        Me.Panel2.TabIndex = 6
        '
        'btnOK1
        '
        Me.btnOK1.Location = New System.Drawing.Point(356, 35)
        Me.btnOK1.Name = "btnOK1"
        Me.btnOK1.Size = New System.Drawing.Size(73, 22)
        Me.btnOK1.TabIndex = 23
        Me.btnOK1.Text = "OK"
        Me.btnOK1.UseVisualStyleBackColor = True
        '
        'btnTickerOK
        '
        Me.btnTickerOK.Location = New System.Drawing.Point(356, 63)
        Me.btnTickerOK.Name = "btnTickerOK"
        Me.btnTickerOK.Size = New System.Drawing.Size(73, 22)
        Me.btnTickerOK.TabIndex = 22
        Me.btnTickerOK.Text = "Done"
        Me.btnTickerOK.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(206, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Set the tickers for each information source"
        '
        'cmbTickerTypes
        '
        Me.cmbTickerTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTickerTypes.FormattingEnabled = True
        Me.cmbTickerTypes.Location = New System.Drawing.Point(22, 35)
        Me.cmbTickerTypes.Name = "cmbTickerTypes"
        Me.cmbTickerTypes.Size = New System.Drawing.Size(203, 21)
        Me.cmbTickerTypes.TabIndex = 20
        '
        'txtTicker
        '
        Me.txtTicker.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTicker.Location = New System.Drawing.Point(233, 35)
        Me.txtTicker.Name = "txtTicker"
        Me.txtTicker.Size = New System.Drawing.Size(115, 20)
        Me.txtTicker.TabIndex = 17
        '
        'frmSupportLinks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(980, 472)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSupportLinks"
        Me.Text = "Information Viewer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlwaysVisibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvSupport As System.Windows.Forms.TreeView
    Friend WithEvents wbTips As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblTipsSearch As System.Windows.Forms.Label
    Friend WithEvents lblTipsStop As System.Windows.Forms.Label
    Friend WithEvents lblTipsRefresh As System.Windows.Forms.Label
    Friend WithEvents cmbTipsURL As System.Windows.Forms.ComboBox
    Friend WithEvents lblTipsFwd As System.Windows.Forms.Label
    Friend WithEvents lblTipsBack As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSecurity As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents cmbTicker As System.Windows.Forms.ComboBox
    Friend WithEvents OpenSavedListOfTickersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveListOfTickersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteTickerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAdvanced As System.Windows.Forms.Button
    Friend WithEvents cmbFilingType As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbTickerTypes As System.Windows.Forms.ComboBox
    Friend WithEvents txtTicker As System.Windows.Forms.TextBox
    Friend WithEvents btnTickerOK As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnOK1 As System.Windows.Forms.Button
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
