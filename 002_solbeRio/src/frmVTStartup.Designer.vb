<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVTStartup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVTStartup))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pbViewer = New System.Windows.Forms.PictureBox
        Me.btnFSA = New System.Windows.Forms.Button
        Me.btnSEC = New System.Windows.Forms.Button
        Me.pbFSA = New System.Windows.Forms.PictureBox
        Me.pbExit = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbInfo = New System.Windows.Forms.PictureBox
        Me.pbLegal = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbFSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbLegal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(454, 117)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'pbViewer
        '
        Me.pbViewer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbViewer.Image = CType(resources.GetObject("pbViewer.Image"), System.Drawing.Image)
        Me.pbViewer.Location = New System.Drawing.Point(11, 136)
        Me.pbViewer.Name = "pbViewer"
        Me.pbViewer.Size = New System.Drawing.Size(137, 89)
        Me.pbViewer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbViewer.TabIndex = 1
        Me.pbViewer.TabStop = False
        '
        'btnFSA
        '
        Me.btnFSA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFSA.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFSA.Location = New System.Drawing.Point(163, 248)
        Me.btnFSA.Name = "btnFSA"
        Me.btnFSA.Size = New System.Drawing.Size(219, 52)
        Me.btnFSA.TabIndex = 3
        Me.btnFSA.Text = "Financial Statement Analysis and Valuation"
        Me.btnFSA.UseVisualStyleBackColor = True
        '
        'btnSEC
        '
        Me.btnSEC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSEC.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSEC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSEC.Location = New System.Drawing.Point(163, 155)
        Me.btnSEC.Name = "btnSEC"
        Me.btnSEC.Size = New System.Drawing.Size(219, 52)
        Me.btnSEC.TabIndex = 2
        Me.btnSEC.Text = "Access SEC Filings"
        Me.btnSEC.UseVisualStyleBackColor = True
        '
        'pbFSA
        '
        Me.pbFSA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbFSA.Image = CType(resources.GetObject("pbFSA.Image"), System.Drawing.Image)
        Me.pbFSA.Location = New System.Drawing.Point(11, 229)
        Me.pbFSA.Name = "pbFSA"
        Me.pbFSA.Size = New System.Drawing.Size(137, 89)
        Me.pbFSA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbFSA.TabIndex = 5
        Me.pbFSA.TabStop = False
        '
        'pbExit
        '
        Me.pbExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbExit.Image = CType(resources.GetObject("pbExit.Image"), System.Drawing.Image)
        Me.pbExit.Location = New System.Drawing.Point(363, 329)
        Me.pbExit.Name = "pbExit"
        Me.pbExit.Size = New System.Drawing.Size(58, 56)
        Me.pbExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbExit.TabIndex = 6
        Me.pbExit.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbExit, "Exit")
        '
        'pbInfo
        '
        Me.pbInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbInfo.Image = CType(resources.GetObject("pbInfo.Image"), System.Drawing.Image)
        Me.pbInfo.Location = New System.Drawing.Point(299, 329)
        Me.pbInfo.Name = "pbInfo"
        Me.pbInfo.Size = New System.Drawing.Size(58, 56)
        Me.pbInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbInfo.TabIndex = 8
        Me.pbInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbInfo, "About Valuation Tutor")
        '
        'pbLegal
        '
        Me.pbLegal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbLegal.Image = CType(resources.GetObject("pbLegal.Image"), System.Drawing.Image)
        Me.pbLegal.Location = New System.Drawing.Point(235, 329)
        Me.pbLegal.Name = "pbLegal"
        Me.pbLegal.Size = New System.Drawing.Size(58, 56)
        Me.pbLegal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLegal.TabIndex = 9
        Me.pbLegal.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbLegal, "Terms and Conditions")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 342)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(178, 24)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(363, 136)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(137, 89)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(363, 213)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(137, 89)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(170, 157)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(137, 89)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 12
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(220, 172)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(137, 89)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 13
        Me.PictureBox5.TabStop = False
        Me.PictureBox5.Visible = False
        '
        'frmVTStartup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(477, 403)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnSEC)
        Me.Controls.Add(Me.pbLegal)
        Me.Controls.Add(Me.pbViewer)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbExit)
        Me.Controls.Add(Me.btnFSA)
        Me.Controls.Add(Me.pbInfo)
        Me.Controls.Add(Me.pbFSA)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVTStartup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Valuation Tutor"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbFSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbLegal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pbViewer As System.Windows.Forms.PictureBox
    Friend WithEvents btnFSA As System.Windows.Forms.Button
    Friend WithEvents btnSEC As System.Windows.Forms.Button
    Friend WithEvents pbFSA As System.Windows.Forms.PictureBox
    Friend WithEvents pbExit As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pbInfo As System.Windows.Forms.PictureBox
    Friend WithEvents pbLegal As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
End Class
