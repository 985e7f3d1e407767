<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegression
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
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbDependent = New System.Windows.Forms.ComboBox()
        Me.cmbExplanatory = New System.Windows.Forms.ComboBox()
        Me.btnCalculate = New System.Windows.Forms.Button()
        Me.lblIntercept = New System.Windows.Forms.Label()
        Me.lblSlope = New System.Windows.Forms.Label()
        Me.lblRSquared = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(9, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(111, 21)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Dependent (Y)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(9, 39)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(111, 21)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Explanatory (X)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbDependent
        '
        Me.cmbDependent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDependent.Location = New System.Drawing.Point(126, 12)
        Me.cmbDependent.Name = "cmbDependent"
        Me.cmbDependent.Size = New System.Drawing.Size(203, 21)
        Me.cmbDependent.TabIndex = 2
        '
        'cmbExplanatory
        '
        Me.cmbExplanatory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExplanatory.Location = New System.Drawing.Point(126, 39)
        Me.cmbExplanatory.Name = "cmbExplanatory"
        Me.cmbExplanatory.Size = New System.Drawing.Size(203, 21)
        Me.cmbExplanatory.TabIndex = 3
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(126, 70)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(86, 24)
        Me.btnCalculate.TabIndex = 4
        Me.btnCalculate.Text = "Calculate"
        Me.btnCalculate.UseVisualStyleBackColor = True
        '
        'lblIntercept
        '
        Me.lblIntercept.BackColor = System.Drawing.Color.LightGray
        Me.lblIntercept.Location = New System.Drawing.Point(9, 104)
        Me.lblIntercept.Name = "lblIntercept"
        Me.lblIntercept.Size = New System.Drawing.Size(320, 20)
        Me.lblIntercept.TabIndex = 5
        Me.lblIntercept.Text = "Intercept"
        Me.lblIntercept.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSlope
        '
        Me.lblSlope.BackColor = System.Drawing.Color.LightGray
        Me.lblSlope.Location = New System.Drawing.Point(9, 130)
        Me.lblSlope.Name = "lblSlope"
        Me.lblSlope.Size = New System.Drawing.Size(320, 20)
        Me.lblSlope.TabIndex = 6
        Me.lblSlope.Text = "Slope"
        Me.lblSlope.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRSquared
        '
        Me.lblRSquared.BackColor = System.Drawing.Color.LightGray
        Me.lblRSquared.Location = New System.Drawing.Point(9, 156)
        Me.lblRSquared.Name = "lblRSquared"
        Me.lblRSquared.Size = New System.Drawing.Size(320, 20)
        Me.lblRSquared.TabIndex = 7
        Me.lblRSquared.Text = "R-squared"
        Me.lblRSquared.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.LightGray
        Me.lblCount.Location = New System.Drawing.Point(9, 182)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(320, 20)
        Me.lblCount.TabIndex = 8
        Me.lblCount.Text = "Stocks used"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.Location = New System.Drawing.Point(0, 215)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(340, 27)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmRegression
        '
        Me.AcceptButton = Me.btnCalculate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 242)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblRSquared)
        Me.Controls.Add(Me.lblSlope)
        Me.Controls.Add(Me.lblIntercept)
        Me.Controls.Add(Me.btnCalculate)
        Me.Controls.Add(Me.cmbExplanatory)
        Me.Controls.Add(Me.cmbDependent)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Name = "frmRegression"
        Me.Text = "GARRERIA Regression Calculator"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbDependent As System.Windows.Forms.ComboBox
    Friend WithEvents cmbExplanatory As System.Windows.Forms.ComboBox
    Friend WithEvents btnCalculate As System.Windows.Forms.Button
    Friend WithEvents lblIntercept As System.Windows.Forms.Label
    Friend WithEvents lblSlope As System.Windows.Forms.Label
    Friend WithEvents lblRSquared As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
