<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSHistory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUSHistory))
        Me.pBox = New System.Windows.Forms.PictureBox
        Me.txtYTop = New System.Windows.Forms.TextBox
        Me.txtYBottom = New System.Windows.Forms.TextBox
        Me.txtXLeft = New System.Windows.Forms.TextBox
        Me.txtXRight = New System.Windows.Forms.TextBox
        Me.cmbDataItems = New System.Windows.Forms.ComboBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.UserTipToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMenuPasteData = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlwaysVisibleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisclaimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdPlotData = New System.Windows.Forms.Button
        Me.cmdStatistics = New System.Windows.Forms.Button
        Me.btnPCA = New System.Windows.Forms.Button
        Me.cmbDataType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbStart = New System.Windows.Forms.ComboBox
        Me.cmbEnd = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rdLogChanges = New System.Windows.Forms.RadioButton
        Me.rdChanges = New System.Windows.Forms.RadioButton
        Me.rdLevel = New System.Windows.Forms.RadioButton
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblToolTip = New System.Windows.Forms.Label
        Me.dg1 = New System.Windows.Forms.DataGridView
        Me.rdReturns = New System.Windows.Forms.RadioButton
        CType(Me.pBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'pBox
        Me.pBox.BackColor = System.Drawing.Color.Gray
        Me.pBox.Location = New System.Drawing.Point(54, 27)
        Me.pBox.Name = "pBox"
        Me.pBox.Size = New System.Drawing.Size(480, 251)
        Me.pBox.TabIndex = 0
        Me.pBox.TabStop = False
        'txtYTop
        Me.txtYTop.Location = New System.Drawing.Point(1, 27)
        Me.txtYTop.Name = "txtYTop"
        Me.txtYTop.Size = New System.Drawing.Size(51, 20)
        Me.txtYTop.TabIndex = 1
        Me.txtYTop.Text = "1"
        'txtYBottom
        Me.txtYBottom.Location = New System.Drawing.Point(1, 258)
        Me.txtYBottom.Name = "txtYBottom"
        Me.txtYBottom.Size = New System.Drawing.Size(51, 20)
        Me.txtYBottom.TabIndex = 2
        Me.txtYBottom.Text = "1"
        'txtXLeft
        Me.txtXLeft.Location = New System.Drawing.Point(54, 282)
        Me.txtXLeft.Name = "txtXLeft"
        Me.txtXLeft.Size = New System.Drawing.Size(72, 20)
        Me.txtXLeft.TabIndex = 3
        Me.txtXLeft.Text = "1"
        'txtXRight
        Me.txtXRight.Location = New System.Drawing.Point(418, 282)
        Me.txtXRight.Name = "txtXRight"
        Me.txtXRight.Size = New System.Drawing.Size(72, 20)
        Me.txtXRight.TabIndex = 4
        Me.txtXRight.Text = "1"
        'cmbDataItems
        Me.cmbDataItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataItems.FormattingEnabled = True
        Me.cmbDataItems.Location = New System.Drawing.Point(194, 29)
        Me.cmbDataItems.Name = "cmbDataItems"
        Me.cmbDataItems.Size = New System.Drawing.Size(266, 21)
        Me.cmbDataItems.TabIndex = 11
        'MenuStrip1
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserTipToolStripMenuItem, Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.DisclaimerToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(556, 24)
        Me.MenuStrip1.TabIndex = 13
        Me.MenuStrip1.Text = "MenuStrip1"
        'UserTipToolStripMenuItem
        Me.UserTipToolStripMenuItem.Image = CType(resources.GetObject("UserTipToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UserTipToolStripMenuItem.Name = "UserTipToolStripMenuItem"
        Me.UserTipToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.UserTipToolStripMenuItem.Text = "&User Tip"
        'EditToolStripMenuItem
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMenuPasteData, Me.ToolStripSeparator1, Me.CopyToolStripMenuItem, Me.CopyAllToolStripMenuItem, Me.EToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        'tsMenuPasteData
        Me.tsMenuPasteData.Name = "tsMenuPasteData"
        Me.tsMenuPasteData.Size = New System.Drawing.Size(150, 22)
        Me.tsMenuPasteData.Text = "&Paste Data"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(147, 6)
        'CopyToolStripMenuItem
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        'CopyAllToolStripMenuItem
        Me.CopyAllToolStripMenuItem.Name = "CopyAllToolStripMenuItem"
        Me.CopyAllToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CopyAllToolStripMenuItem.Text = "Copy &All"
        'EToolStripMenuItem
        Me.EToolStripMenuItem.Name = "EToolStripMenuItem"
        Me.EToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.EToolStripMenuItem.Text = "E&xport to Excel"
        'OptionsToolStripMenuItem
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlwaysVisibleToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        'AlwaysVisibleToolStripMenuItem
        Me.AlwaysVisibleToolStripMenuItem.Name = "AlwaysVisibleToolStripMenuItem"
        Me.AlwaysVisibleToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AlwaysVisibleToolStripMenuItem.Text = "Always Visible"
        'DisclaimerToolStripMenuItem
        Me.DisclaimerToolStripMenuItem.Name = "DisclaimerToolStripMenuItem"
        Me.DisclaimerToolStripMenuItem.Size = New System.Drawing.Size(74, 20)
        Me.DisclaimerToolStripMenuItem.Text = "Disclaimer"
        'cmdPlotData
        Me.cmdPlotData.Location = New System.Drawing.Point(3, 55)
        Me.cmdPlotData.Name = "cmdPlotData"
        Me.cmdPlotData.Size = New System.Drawing.Size(138, 23)
        Me.cmdPlotData.TabIndex = 17
        Me.cmdPlotData.Text = "Plot Data"
        Me.ToolTip1.SetToolTip(Me.cmdPlotData, "Select the type of data, then the items to plot before clicking this button")
        Me.cmdPlotData.UseVisualStyleBackColor = True
        'cmdStatistics
        Me.cmdStatistics.Location = New System.Drawing.Point(3, 83)
        Me.cmdStatistics.Name = "cmdStatistics"
        Me.cmdStatistics.Size = New System.Drawing.Size(85, 23)
        Me.cmdStatistics.TabIndex = 18
        Me.cmdStatistics.Text = "Statistics on"
        Me.ToolTip1.SetToolTip(Me.cmdStatistics, "Statistics calculated on monthly returns")
        Me.cmdStatistics.UseVisualStyleBackColor = True
        'btnPCA
        Me.btnPCA.Enabled = False
        Me.btnPCA.Location = New System.Drawing.Point(391, 83)
        Me.btnPCA.Name = "btnPCA"
        Me.btnPCA.Size = New System.Drawing.Size(65, 23)
        Me.btnPCA.TabIndex = 26
        Me.btnPCA.Text = "PCA"
        Me.ToolTip1.SetToolTip(Me.btnPCA, "Principal Component Analysis")
        Me.btnPCA.UseVisualStyleBackColor = True
        'cmbDataType
        Me.cmbDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataType.FormattingEnabled = True
        Me.cmbDataType.Location = New System.Drawing.Point(194, 3)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(266, 21)
        Me.cmbDataType.TabIndex = 14
        'Label1
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(185, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "First, select the type of data to plot"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label2
        Me.Label2.Location = New System.Drawing.Point(3, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(171, 19)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Second, select the item(s) to plot"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(147, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "From"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'cmbStart
        Me.cmbStart.FormattingEnabled = True
        Me.cmbStart.Location = New System.Drawing.Point(194, 55)
        Me.cmbStart.Name = "cmbStart"
        Me.cmbStart.Size = New System.Drawing.Size(91, 21)
        Me.cmbStart.TabIndex = 20
        'cmbEnd
        Me.cmbEnd.FormattingEnabled = True
        Me.cmbEnd.Location = New System.Drawing.Point(324, 55)
        Me.cmbEnd.Name = "cmbEnd"
        Me.cmbEnd.Size = New System.Drawing.Size(91, 21)
        Me.cmbEnd.TabIndex = 22
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(292, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "To"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Panel1
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.rdReturns)
        Me.Panel1.Controls.Add(Me.btnPCA)
        Me.Panel1.Controls.Add(Me.rdLogChanges)
        Me.Panel1.Controls.Add(Me.rdChanges)
        Me.Panel1.Controls.Add(Me.rdLevel)
        Me.Panel1.Controls.Add(Me.cmdStatistics)
        Me.Panel1.Controls.Add(Me.cmbEnd)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbDataType)
        Me.Panel1.Controls.Add(Me.cmbStart)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbDataItems)
        Me.Panel1.Controls.Add(Me.cmdPlotData)
        Me.Panel1.Location = New System.Drawing.Point(54, 308)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(480, 112)
        Me.Panel1.TabIndex = 23
        'rdLogChanges
        Me.rdLogChanges.AutoSize = True
        Me.rdLogChanges.Enabled = False
        Me.rdLogChanges.Location = New System.Drawing.Point(297, 86)
        Me.rdLogChanges.Name = "rdLogChanges"
        Me.rdLogChanges.Size = New System.Drawing.Size(88, 17)
        Me.rdLogChanges.TabIndex = 25
        Me.rdLogChanges.Text = "Log Changes"
        Me.rdLogChanges.UseVisualStyleBackColor = True
        'rdChanges
        Me.rdChanges.AutoSize = True
        Me.rdChanges.Enabled = False
        Me.rdChanges.Location = New System.Drawing.Point(156, 86)
        Me.rdChanges.Name = "rdChanges"
        Me.rdChanges.Size = New System.Drawing.Size(67, 17)
        Me.rdChanges.TabIndex = 24
        Me.rdChanges.Text = "Changes"
        Me.rdChanges.UseVisualStyleBackColor = True
        'rdLevel
        Me.rdLevel.AutoSize = True
        Me.rdLevel.Checked = True
        Me.rdLevel.Enabled = False
        Me.rdLevel.Location = New System.Drawing.Point(94, 86)
        Me.rdLevel.Name = "rdLevel"
        Me.rdLevel.Size = New System.Drawing.Size(56, 17)
        Me.rdLevel.TabIndex = 23
        Me.rdLevel.TabStop = True
        Me.rdLevel.Text = "Levels"
        Me.rdLevel.UseVisualStyleBackColor = True
        'lblStatus
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.Location = New System.Drawing.Point(0, 580)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(556, 23)
        Me.lblStatus.TabIndex = 24
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lblToolTip
        Me.lblToolTip.AutoSize = True
        Me.lblToolTip.BackColor = System.Drawing.Color.Transparent
        Me.lblToolTip.Location = New System.Drawing.Point(229, 106)
        Me.lblToolTip.Name = "lblToolTip"
        Me.lblToolTip.Size = New System.Drawing.Size(0, 13)
        Me.lblToolTip.TabIndex = 25
        Me.lblToolTip.Visible = False
        'dg1
        Me.dg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg1.Location = New System.Drawing.Point(60, 435)
        Me.dg1.Name = "dg1"
        Me.dg1.Size = New System.Drawing.Size(474, 124)
        Me.dg1.TabIndex = 26
        'rdReturns
        Me.rdReturns.AutoSize = True
        Me.rdReturns.Enabled = False
        Me.rdReturns.Location = New System.Drawing.Point(229, 86)
        Me.rdReturns.Name = "rdReturns"
        Me.rdReturns.Size = New System.Drawing.Size(62, 17)
        Me.rdReturns.TabIndex = 27
        Me.rdReturns.Text = "Returns"
        Me.rdReturns.UseVisualStyleBackColor = True
        'frmUSHistory
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(556, 603)
        Me.Controls.Add(Me.dg1)
        Me.Controls.Add(Me.lblToolTip)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtXRight)
        Me.Controls.Add(Me.txtXLeft)
        Me.Controls.Add(Me.txtYBottom)
        Me.Controls.Add(Me.txtYTop)
        Me.Controls.Add(Me.pBox)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmUSHistory"
        Me.Text = "Historical Data Display"
        CType(Me.pBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pBox As System.Windows.Forms.PictureBox
    Friend WithEvents txtYTop As System.Windows.Forms.TextBox
    Friend WithEvents txtYBottom As System.Windows.Forms.TextBox
    Friend WithEvents txtXLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtXRight As System.Windows.Forms.TextBox
    Friend WithEvents cmbDataItems As System.Windows.Forms.ComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DisclaimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdPlotData As System.Windows.Forms.Button
    Friend WithEvents cmdStatistics As System.Windows.Forms.Button
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlwaysVisibleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbStart As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEnd As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UserTipToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnPCA As System.Windows.Forms.Button
    Friend WithEvents rdLogChanges As System.Windows.Forms.RadioButton
    Friend WithEvents rdChanges As System.Windows.Forms.RadioButton
    Friend WithEvents rdLevel As System.Windows.Forms.RadioButton
    Friend WithEvents EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblToolTip As System.Windows.Forms.Label
    Friend WithEvents tsMenuPasteData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents rdReturns As System.Windows.Forms.RadioButton
End Class
