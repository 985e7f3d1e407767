<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataEdit))
        Me.dgFSA = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyFieldsAndCurrentValuesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteFieldsAndCurrentValuesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutofitColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnUseAll = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDenOK = New System.Windows.Forms.Button()
        Me.txtDenom = New System.Windows.Forms.TextBox()
        Me.cmbDenom = New System.Windows.Forms.ComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsCmbDenom = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnResetDataset = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAddDenon = New System.Windows.Forms.Button()
        Me.btnDatasetDenom = New System.Windows.Forms.Button()
        CType(Me.dgFSA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgFSA
        '
        Me.dgFSA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFSA.Location = New System.Drawing.Point(8, 131)
        Me.dgFSA.Name = "dgFSA"
        Me.dgFSA.ShowCellToolTips = False
        Me.dgFSA.Size = New System.Drawing.Size(564, 262)
        Me.dgFSA.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(623, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyFieldsAndCurrentValuesToolStripMenuItem, Me.PasteFieldsAndCurrentValuesToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.FileToolStripMenuItem.Text = "&Edit"
        '
        'CopyFieldsAndCurrentValuesToolStripMenuItem
        '
        Me.CopyFieldsAndCurrentValuesToolStripMenuItem.Name = "CopyFieldsAndCurrentValuesToolStripMenuItem"
        Me.CopyFieldsAndCurrentValuesToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.CopyFieldsAndCurrentValuesToolStripMenuItem.Text = "Copy Fields and Current Values"
        '
        'PasteFieldsAndCurrentValuesToolStripMenuItem
        '
        Me.PasteFieldsAndCurrentValuesToolStripMenuItem.Name = "PasteFieldsAndCurrentValuesToolStripMenuItem"
        Me.PasteFieldsAndCurrentValuesToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.PasteFieldsAndCurrentValuesToolStripMenuItem.Text = "Paste Fields and Current Values"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutofitColumnsToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'AutofitColumnsToolStripMenuItem
        '
        Me.AutofitColumnsToolStripMenuItem.Name = "AutofitColumnsToolStripMenuItem"
        Me.AutofitColumnsToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.AutofitColumnsToolStripMenuItem.Text = "Autofit Columns"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(207, 126)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 21)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.btnOK, "Close the Edit Data window")
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.btnOK)
        Me.Panel2.Controls.Add(Me.btnUseAll)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnDenOK)
        Me.Panel2.Controls.Add(Me.txtDenom)
        Me.Panel2.Controls.Add(Me.cmbDenom)
        Me.Panel2.Location = New System.Drawing.Point(27, 138)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(523, 158)
        Me.Panel2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(519, 28)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Change value of a denominator"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUseAll
        '
        Me.btnUseAll.Location = New System.Drawing.Point(339, 65)
        Me.btnUseAll.Name = "btnUseAll"
        Me.btnUseAll.Size = New System.Drawing.Size(88, 21)
        Me.btnUseAll.TabIndex = 5
        Me.btnUseAll.Text = "Use For All"
        Me.ToolTip1.SetToolTip(Me.btnUseAll, "Use selected denominator to convert every aggregate value to a per share value")
        Me.btnUseAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Enter new value and click OK"
        '
        'btnDenOK
        '
        Me.btnDenOK.Location = New System.Drawing.Point(288, 65)
        Me.btnDenOK.Name = "btnDenOK"
        Me.btnDenOK.Size = New System.Drawing.Size(45, 21)
        Me.btnDenOK.TabIndex = 3
        Me.btnDenOK.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.btnDenOK, "Click to change the value of the selected denominator")
        Me.btnDenOK.UseVisualStyleBackColor = True
        '
        'txtDenom
        '
        Me.txtDenom.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDenom.Location = New System.Drawing.Point(178, 65)
        Me.txtDenom.Name = "txtDenom"
        Me.txtDenom.Size = New System.Drawing.Size(104, 20)
        Me.txtDenom.TabIndex = 2
        '
        'cmbDenom
        '
        Me.cmbDenom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDenom.FormattingEnabled = True
        Me.cmbDenom.Location = New System.Drawing.Point(26, 41)
        Me.cmbDenom.Name = "cmbDenom"
        Me.cmbDenom.Size = New System.Drawing.Size(401, 21)
        Me.cmbDenom.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCmbDenom})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(182, 31)
        '
        'tsCmbDenom
        '
        Me.tsCmbDenom.BackColor = System.Drawing.Color.Silver
        Me.tsCmbDenom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCmbDenom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tsCmbDenom.Name = "tsCmbDenom"
        Me.tsCmbDenom.Size = New System.Drawing.Size(121, 23)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(623, 466)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.dgFSA)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(615, 440)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Values"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnResetDataset)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(609, 112)
        Me.Panel1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(605, 79)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "To change value of a denominator, click on the Denominators tab"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnResetDataset
        '
        Me.btnResetDataset.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnResetDataset.Location = New System.Drawing.Point(137, 82)
        Me.btnResetDataset.Name = "btnResetDataset"
        Me.btnResetDataset.Size = New System.Drawing.Size(151, 23)
        Me.btnResetDataset.TabIndex = 4
        Me.btnResetDataset.Text = "Reset to Dataset Values"
        Me.btnResetDataset.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnClose.Location = New System.Drawing.Point(294, 82)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(151, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.btnAddDenon)
        Me.TabPage2.Controls.Add(Me.btnDatasetDenom)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(615, 440)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Denominators"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(609, 76)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAddDenon
        '
        Me.btnAddDenon.Location = New System.Drawing.Point(317, 98)
        Me.btnAddDenon.Name = "btnAddDenon"
        Me.btnAddDenon.Size = New System.Drawing.Size(165, 23)
        Me.btnAddDenon.TabIndex = 7
        Me.btnAddDenon.Text = "Add a Denominator"
        Me.btnAddDenon.UseVisualStyleBackColor = True
        '
        'btnDatasetDenom
        '
        Me.btnDatasetDenom.Location = New System.Drawing.Point(55, 98)
        Me.btnDatasetDenom.Name = "btnDatasetDenom"
        Me.btnDatasetDenom.Size = New System.Drawing.Size(248, 23)
        Me.btnDatasetDenom.TabIndex = 6
        Me.btnDatasetDenom.Text = "Reset Denominator Values to Dataset"
        Me.btnDatasetDenom.UseVisualStyleBackColor = True
        '
        'frmDataEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 490)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmDataEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Data"
        CType(Me.dgFSA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgFSA As System.Windows.Forms.DataGridView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtDenom As System.Windows.Forms.TextBox
    Friend WithEvents cmbDenom As System.Windows.Forms.ComboBox
    Friend WithEvents btnDenOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnUseAll As System.Windows.Forms.Button
    Friend WithEvents CopyFieldsAndCurrentValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteFieldsAndCurrentValuesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsCmbDenom As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnResetDataset As System.Windows.Forms.Button
    Friend WithEvents btnDatasetDenom As System.Windows.Forms.Button
    Friend WithEvents AutofitColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddDenon As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
