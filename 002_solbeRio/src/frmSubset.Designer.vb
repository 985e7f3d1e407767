<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubset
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubset))
        Me.cmbSubset = New System.Windows.Forms.ComboBox()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.lblSIC = New System.Windows.Forms.Label()
        Me.cmbSIC = New System.Windows.Forms.ComboBox()
        Me.cmbSelector = New System.Windows.Forms.ComboBox()
        Me.btnAcceptSelections = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblView = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTickers = New System.Windows.Forms.TextBox()
        Me.txtStockName = New System.Windows.Forms.TextBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.rdName = New System.Windows.Forms.RadioButton()
        Me.rdTicker = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAcceptTickers = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SICCodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbSubset
        '
        Me.cmbSubset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSubset.FormattingEnabled = True
        Me.cmbSubset.Location = New System.Drawing.Point(124, 70)
        Me.cmbSubset.Name = "cmbSubset"
        Me.cmbSubset.Size = New System.Drawing.Size(282, 21)
        Me.cmbSubset.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbSubset, "Select pre-defined subsets: all stocks, by sector, industry, etc.")
        '
        'dg
        '
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Location = New System.Drawing.Point(17, 198)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(583, 229)
        Me.dg.TabIndex = 1
        '
        'lblSIC
        '
        Me.lblSIC.Location = New System.Drawing.Point(6, 97)
        Me.lblSIC.Name = "lblSIC"
        Me.lblSIC.Size = New System.Drawing.Size(112, 13)
        Me.lblSIC.TabIndex = 2
        Me.lblSIC.Text = "View"
        Me.lblSIC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSIC
        '
        Me.cmbSIC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSIC.FormattingEnabled = True
        Me.cmbSIC.Location = New System.Drawing.Point(124, 93)
        Me.cmbSIC.Name = "cmbSIC"
        Me.cmbSIC.Size = New System.Drawing.Size(282, 21)
        Me.cmbSIC.TabIndex = 3
        '
        'cmbSelector
        '
        Me.cmbSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelector.FormattingEnabled = True
        Me.cmbSelector.Location = New System.Drawing.Point(124, 116)
        Me.cmbSelector.Name = "cmbSelector"
        Me.cmbSelector.Size = New System.Drawing.Size(282, 21)
        Me.cmbSelector.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmbSelector, "You can manually select stocks or select by groupings defined here")
        '
        'btnAcceptSelections
        '
        Me.btnAcceptSelections.Location = New System.Drawing.Point(200, 144)
        Me.btnAcceptSelections.Name = "btnAcceptSelections"
        Me.btnAcceptSelections.Size = New System.Drawing.Size(100, 21)
        Me.btnAcceptSelections.TabIndex = 5
        Me.btnAcceptSelections.Text = "Accept"
        Me.ToolTip1.SetToolTip(Me.btnAcceptSelections, "Click to Accept your Selections.  This will create the subset of stocks you want" & _
                " to work with")
        Me.btnAcceptSelections.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(304, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(102, 21)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Don't make any changes to the stocks in your subset")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Select View"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Make Selections"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblView
        '
        Me.lblView.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblView.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblView.Location = New System.Drawing.Point(0, 24)
        Me.lblView.Name = "lblView"
        Me.lblView.Size = New System.Drawing.Size(656, 38)
        Me.lblView.TabIndex = 9
        Me.lblView.Text = "Select an individual stock by clicking on the cell.  Select groups of stocks by u" & _
            "sing the 'Make Selections' dropdown"
        Me.lblView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTickers
        '
        Me.txtTickers.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTickers.ForeColor = System.Drawing.Color.Gray
        Me.txtTickers.Location = New System.Drawing.Point(418, 70)
        Me.txtTickers.Multiline = True
        Me.txtTickers.Name = "txtTickers"
        Me.txtTickers.Size = New System.Drawing.Size(176, 95)
        Me.txtTickers.TabIndex = 17
        Me.txtTickers.Text = "Type in a list of tickers separated by commas and click 'Accept Tickers'"
        Me.ToolTip1.SetToolTip(Me.txtTickers, "Type in a list of tickers separated by commas and click 'Accept Tickers'")
        '
        'txtStockName
        '
        Me.txtStockName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtStockName.Location = New System.Drawing.Point(200, 171)
        Me.txtStockName.Name = "txtStockName"
        Me.txtStockName.Size = New System.Drawing.Size(125, 20)
        Me.txtStockName.TabIndex = 10
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(332, 171)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(74, 21)
        Me.btnFind.TabIndex = 12
        Me.btnFind.Text = "Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'rdName
        '
        Me.rdName.AutoSize = True
        Me.rdName.Checked = True
        Me.rdName.Location = New System.Drawing.Point(17, 173)
        Me.rdName.Name = "rdName"
        Me.rdName.Size = New System.Drawing.Size(53, 17)
        Me.rdName.TabIndex = 13
        Me.rdName.TabStop = True
        Me.rdName.Text = "Name"
        Me.rdName.UseVisualStyleBackColor = True
        '
        'rdTicker
        '
        Me.rdTicker.AutoSize = True
        Me.rdTicker.Location = New System.Drawing.Point(75, 173)
        Me.rdTicker.Name = "rdTicker"
        Me.rdTicker.Size = New System.Drawing.Size(55, 17)
        Me.rdTicker.TabIndex = 14
        Me.rdTicker.Text = "Ticker"
        Me.rdTicker.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(135, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "begins with"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(410, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(5, 120)
        Me.Label4.TabIndex = 18
        '
        'btnAcceptTickers
        '
        Me.btnAcceptTickers.Location = New System.Drawing.Point(461, 171)
        Me.btnAcceptTickers.Name = "btnAcceptTickers"
        Me.btnAcceptTickers.Size = New System.Drawing.Size(91, 21)
        Me.btnAcceptTickers.TabIndex = 19
        Me.btnAcceptTickers.Text = "Accept Tickers"
        Me.btnAcceptTickers.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(656, 24)
        Me.MenuStrip1.TabIndex = 22
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CloseToolStripMenuItem.Text = "&Close"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SICCodesToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "&View"
        '
        'SICCodesToolStripMenuItem
        '
        Me.SICCodesToolStripMenuItem.Name = "SICCodesToolStripMenuItem"
        Me.SICCodesToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.SICCodesToolStripMenuItem.Text = "SIC Code List"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(293, 424)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(158, 42)
        Me.PictureBox1.TabIndex = 23
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(37, 433)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(158, 42)
        Me.PictureBox2.TabIndex = 24
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(475, 439)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(158, 42)
        Me.PictureBox3.TabIndex = 25
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'frmSubset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 493)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnAcceptTickers)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtTickers)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rdTicker)
        Me.Controls.Add(Me.rdName)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.txtStockName)
        Me.Controls.Add(Me.lblView)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAcceptSelections)
        Me.Controls.Add(Me.cmbSelector)
        Me.Controls.Add(Me.cmbSIC)
        Me.Controls.Add(Me.lblSIC)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.cmbSubset)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSubset"
        Me.Text = "Select A Subset of Stocks"
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbSubset As System.Windows.Forms.ComboBox
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents lblSIC As System.Windows.Forms.Label
    Friend WithEvents cmbSIC As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSelector As System.Windows.Forms.ComboBox
    Friend WithEvents btnAcceptSelections As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblView As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtStockName As System.Windows.Forms.TextBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents rdName As System.Windows.Forms.RadioButton
    Friend WithEvents rdTicker As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTickers As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAcceptTickers As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SICCodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
End Class
