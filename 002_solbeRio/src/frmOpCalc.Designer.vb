<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpCalc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpCalc))
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdCall = New System.Windows.Forms.RadioButton
        Me.rdPut = New System.Windows.Forms.RadioButton
        Me.txtOptionPrice = New System.Windows.Forms.TextBox
        Me.txtDivYield = New System.Windows.Forms.TextBox
        Me.txtStrikePrice = New System.Windows.Forms.TextBox
        Me.txtMaturity = New System.Windows.Forms.TextBox
        Me.txtInterestRate = New System.Windows.Forms.TextBox
        Me.txtVolatility = New System.Windows.Forms.TextBox
        Me.txtUnderlying = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblPrice = New System.Windows.Forms.Label
        Me.cmdCalculate = New System.Windows.Forms.Button
        Me.lblImpVol = New System.Windows.Forms.Label
        Me.btnCopyPrice = New System.Windows.Forms.Button
        Me.btnCopyImpVol = New System.Windows.Forms.Button
        Me.chkAmer = New System.Windows.Forms.CheckBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Red
        Me.Label19.Location = New System.Drawing.Point(1, 191)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(347, 10)
        Me.Label19.TabIndex = 61
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdCall)
        Me.GroupBox1.Controls.Add(Me.rdPut)
        Me.GroupBox1.Location = New System.Drawing.Point(222, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(107, 73)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        '
        'rdCall
        '
        Me.rdCall.AutoSize = True
        Me.rdCall.Checked = True
        Me.rdCall.Location = New System.Drawing.Point(10, 39)
        Me.rdCall.Name = "rdCall"
        Me.rdCall.Size = New System.Drawing.Size(76, 17)
        Me.rdCall.TabIndex = 1
        Me.rdCall.TabStop = True
        Me.rdCall.Text = "Call Option"
        Me.rdCall.UseVisualStyleBackColor = True
        '
        'rdPut
        '
        Me.rdPut.AutoSize = True
        Me.rdPut.Location = New System.Drawing.Point(10, 16)
        Me.rdPut.Name = "rdPut"
        Me.rdPut.Size = New System.Drawing.Size(75, 17)
        Me.rdPut.TabIndex = 0
        Me.rdPut.Text = "Put Option"
        Me.rdPut.UseVisualStyleBackColor = True
        '
        'txtOptionPrice
        '
        Me.txtOptionPrice.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtOptionPrice.Location = New System.Drawing.Point(126, 168)
        Me.txtOptionPrice.Name = "txtOptionPrice"
        Me.txtOptionPrice.Size = New System.Drawing.Size(85, 20)
        Me.txtOptionPrice.TabIndex = 57
        '
        'txtDivYield
        '
        Me.txtDivYield.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDivYield.Location = New System.Drawing.Point(126, 142)
        Me.txtDivYield.Name = "txtDivYield"
        Me.txtDivYield.Size = New System.Drawing.Size(85, 20)
        Me.txtDivYield.TabIndex = 56
        '
        'txtStrikePrice
        '
        Me.txtStrikePrice.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtStrikePrice.Location = New System.Drawing.Point(126, 116)
        Me.txtStrikePrice.Name = "txtStrikePrice"
        Me.txtStrikePrice.Size = New System.Drawing.Size(85, 20)
        Me.txtStrikePrice.TabIndex = 55
        '
        'txtMaturity
        '
        Me.txtMaturity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMaturity.Location = New System.Drawing.Point(126, 90)
        Me.txtMaturity.Name = "txtMaturity"
        Me.txtMaturity.Size = New System.Drawing.Size(85, 20)
        Me.txtMaturity.TabIndex = 54
        '
        'txtInterestRate
        '
        Me.txtInterestRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInterestRate.Location = New System.Drawing.Point(126, 62)
        Me.txtInterestRate.Name = "txtInterestRate"
        Me.txtInterestRate.Size = New System.Drawing.Size(85, 20)
        Me.txtInterestRate.TabIndex = 53
        '
        'txtVolatility
        '
        Me.txtVolatility.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtVolatility.Location = New System.Drawing.Point(126, 36)
        Me.txtVolatility.Name = "txtVolatility"
        Me.txtVolatility.Size = New System.Drawing.Size(85, 20)
        Me.txtVolatility.TabIndex = 52
        '
        'txtUnderlying
        '
        Me.txtUnderlying.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtUnderlying.Location = New System.Drawing.Point(126, 12)
        Me.txtUnderlying.Name = "txtUnderlying"
        Me.txtUnderlying.Size = New System.Drawing.Size(85, 20)
        Me.txtUnderlying.TabIndex = 51
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(9, 168)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(111, 21)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "Market Option Price"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(9, 142)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(111, 21)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "Dividend Yield"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(9, 116)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(111, 21)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "Strike Price"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(9, 90)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(111, 21)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "Maturity"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(9, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(111, 21)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "Interest Rate"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(9, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(111, 21)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "Volatility"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(9, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 21)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "Stock Price"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrice
        '
        Me.lblPrice.BackColor = System.Drawing.Color.LightGray
        Me.lblPrice.Location = New System.Drawing.Point(9, 241)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(202, 20)
        Me.lblPrice.TabIndex = 34
        Me.lblPrice.Text = "Calculated Option Price"
        Me.lblPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdCalculate
        '
        Me.cmdCalculate.Location = New System.Drawing.Point(125, 209)
        Me.cmdCalculate.Name = "cmdCalculate"
        Me.cmdCalculate.Size = New System.Drawing.Size(86, 24)
        Me.cmdCalculate.TabIndex = 32
        Me.cmdCalculate.Text = "Calculate"
        Me.cmdCalculate.UseVisualStyleBackColor = True
        '
        'lblImpVol
        '
        Me.lblImpVol.BackColor = System.Drawing.Color.LightGray
        Me.lblImpVol.Location = New System.Drawing.Point(9, 271)
        Me.lblImpVol.Name = "lblImpVol"
        Me.lblImpVol.Size = New System.Drawing.Size(202, 20)
        Me.lblImpVol.TabIndex = 62
        Me.lblImpVol.Text = "Implied Volatility"
        Me.lblImpVol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCopyPrice
        '
        Me.btnCopyPrice.Location = New System.Drawing.Point(222, 240)
        Me.btnCopyPrice.Name = "btnCopyPrice"
        Me.btnCopyPrice.Size = New System.Drawing.Size(107, 24)
        Me.btnCopyPrice.TabIndex = 63
        Me.btnCopyPrice.Text = "Copy Price"
        Me.btnCopyPrice.UseVisualStyleBackColor = True
        '
        'btnCopyImpVol
        '
        Me.btnCopyImpVol.Location = New System.Drawing.Point(222, 269)
        Me.btnCopyImpVol.Name = "btnCopyImpVol"
        Me.btnCopyImpVol.Size = New System.Drawing.Size(107, 24)
        Me.btnCopyImpVol.TabIndex = 64
        Me.btnCopyImpVol.Text = "Copy Imp Vol"
        Me.btnCopyImpVol.UseVisualStyleBackColor = True
        '
        'chkAmer
        '
        Me.chkAmer.AutoSize = True
        Me.chkAmer.Checked = True
        Me.chkAmer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAmer.Location = New System.Drawing.Point(222, 90)
        Me.chkAmer.Name = "chkAmer"
        Me.chkAmer.Size = New System.Drawing.Size(104, 17)
        Me.chkAmer.TabIndex = 65
        Me.chkAmer.Text = "American Option"
        Me.chkAmer.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.Location = New System.Drawing.Point(0, 312)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(344, 27)
        Me.lblStatus.TabIndex = 66
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmOpCalc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 339)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.chkAmer)
        Me.Controls.Add(Me.btnCopyImpVol)
        Me.Controls.Add(Me.btnCopyPrice)
        Me.Controls.Add(Me.lblImpVol)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtOptionPrice)
        Me.Controls.Add(Me.txtDivYield)
        Me.Controls.Add(Me.txtStrikePrice)
        Me.Controls.Add(Me.txtMaturity)
        Me.Controls.Add(Me.txtInterestRate)
        Me.Controls.Add(Me.txtVolatility)
        Me.Controls.Add(Me.txtUnderlying)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.cmdCalculate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOpCalc"
        Me.Text = "GARRERIA Option Calculator"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdCall As System.Windows.Forms.RadioButton
    Friend WithEvents rdPut As System.Windows.Forms.RadioButton
    Friend WithEvents txtOptionPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtDivYield As System.Windows.Forms.TextBox
    Friend WithEvents txtStrikePrice As System.Windows.Forms.TextBox
    Friend WithEvents txtMaturity As System.Windows.Forms.TextBox
    Friend WithEvents txtInterestRate As System.Windows.Forms.TextBox
    Friend WithEvents txtVolatility As System.Windows.Forms.TextBox
    Friend WithEvents txtUnderlying As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents cmdCalculate As System.Windows.Forms.Button
    Friend WithEvents lblImpVol As System.Windows.Forms.Label
    Friend WithEvents btnCopyPrice As System.Windows.Forms.Button
    Friend WithEvents btnCopyImpVol As System.Windows.Forms.Button
    Friend WithEvents chkAmer As System.Windows.Forms.CheckBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
