<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewStock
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtStockName = New System.Windows.Forms.TextBox()
        Me.txtSector = New System.Windows.Forms.TextBox()
        Me.txtIndustry = New System.Windows.Forms.TextBox()
        Me.txtSIC = New System.Windows.Forms.TextBox()
        Me.cmbFilingType = New System.Windows.Forms.ComboBox()
        Me.dgTickers = New System.Windows.Forms.DataGridView()
        Me.colTicker = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSymbol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.dgTickers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Stock Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(9, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Sector"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(9, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 21)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Industry"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(9, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 21)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "SIC Code"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(9, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 21)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Filing Type"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStockName
        '
        Me.txtStockName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtStockName.Location = New System.Drawing.Point(126, 12)
        Me.txtStockName.Name = "txtStockName"
        Me.txtStockName.Size = New System.Drawing.Size(203, 20)
        Me.txtStockName.TabIndex = 5
        '
        'txtSector
        '
        Me.txtSector.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSector.Location = New System.Drawing.Point(126, 39)
        Me.txtSector.Name = "txtSector"
        Me.txtSector.Size = New System.Drawing.Size(203, 20)
        Me.txtSector.TabIndex = 6
        '
        'txtIndustry
        '
        Me.txtIndustry.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtIndustry.Location = New System.Drawing.Point(126, 66)
        Me.txtIndustry.Name = "txtIndustry"
        Me.txtIndustry.Size = New System.Drawing.Size(203, 20)
        Me.txtIndustry.TabIndex = 7
        '
        'txtSIC
        '
        Me.txtSIC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSIC.Location = New System.Drawing.Point(126, 93)
        Me.txtSIC.Name = "txtSIC"
        Me.txtSIC.Size = New System.Drawing.Size(203, 20)
        Me.txtSIC.TabIndex = 8
        '
        'cmbFilingType
        '
        Me.cmbFilingType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilingType.Location = New System.Drawing.Point(126, 120)
        Me.cmbFilingType.Name = "cmbFilingType"
        Me.cmbFilingType.Size = New System.Drawing.Size(203, 21)
        Me.cmbFilingType.TabIndex = 9
        '
        'dgTickers
        '
        Me.dgTickers.AllowUserToAddRows = False
        Me.dgTickers.AllowUserToDeleteRows = False
        Me.dgTickers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgTickers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTicker, Me.colSymbol})
        Me.dgTickers.Location = New System.Drawing.Point(9, 150)
        Me.dgTickers.Name = "dgTickers"
        Me.dgTickers.RowHeadersVisible = False
        Me.dgTickers.Size = New System.Drawing.Size(320, 150)
        Me.dgTickers.TabIndex = 10
        '
        'colTicker
        '
        Me.colTicker.HeaderText = "Ticker"
        Me.colTicker.Name = "colTicker"
        Me.colTicker.ReadOnly = True
        '
        'colSymbol
        '
        Me.colSymbol.HeaderText = "Symbol (blank: Yahoo Ticker)"
        Me.colSymbol.Name = "colSymbol"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(126, 310)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(86, 24)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(243, 310)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 24)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmNewStock
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(340, 344)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.dgTickers)
        Me.Controls.Add(Me.cmbFilingType)
        Me.Controls.Add(Me.txtSIC)
        Me.Controls.Add(Me.txtIndustry)
        Me.Controls.Add(Me.txtSector)
        Me.Controls.Add(Me.txtStockName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewStock"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Stock"
        CType(Me.dgTickers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtStockName As System.Windows.Forms.TextBox
    Friend WithEvents txtSector As System.Windows.Forms.TextBox
    Friend WithEvents txtIndustry As System.Windows.Forms.TextBox
    Friend WithEvents txtSIC As System.Windows.Forms.TextBox
    Friend WithEvents cmbFilingType As System.Windows.Forms.ComboBox
    Friend WithEvents dgTickers As System.Windows.Forms.DataGridView
    Friend WithEvents colTicker As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSymbol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
