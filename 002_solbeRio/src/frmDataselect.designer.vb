<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataSelect))
        Me.pbCancel = New System.Windows.Forms.PictureBox()
        Me.btnOpenSaved = New System.Windows.Forms.Button()
        Me.pbOpenSaved = New System.Windows.Forms.PictureBox()
        Me.btnCurrentGARRERIAData = New System.Windows.Forms.Button()
        Me.pbGARRERIAData = New System.Windows.Forms.PictureBox()
        Me.btnStudyGuide = New System.Windows.Forms.Button()
        Me.pbStudyguide = New System.Windows.Forms.PictureBox()
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOpenSaved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGARRERIAData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStudyguide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbCancel
        '
        Me.pbCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbCancel.Image = CType(resources.GetObject("pbCancel.Image"), System.Drawing.Image)
        Me.pbCancel.Location = New System.Drawing.Point(388, 326)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(58, 56)
        Me.pbCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbCancel.TabIndex = 10
        Me.pbCancel.TabStop = False
        '
        'btnOpenSaved
        '
        Me.btnOpenSaved.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOpenSaved.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenSaved.Location = New System.Drawing.Point(175, 246)
        Me.btnOpenSaved.Name = "btnOpenSaved"
        Me.btnOpenSaved.Size = New System.Drawing.Size(271, 52)
        Me.btnOpenSaved.TabIndex = 9
        Me.btnOpenSaved.Text = "Open Saved Dataset"
        Me.btnOpenSaved.UseVisualStyleBackColor = True
        '
        'pbOpenSaved
        '
        Me.pbOpenSaved.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbOpenSaved.Image = CType(resources.GetObject("pbOpenSaved.Image"), System.Drawing.Image)
        Me.pbOpenSaved.Location = New System.Drawing.Point(21, 219)
        Me.pbOpenSaved.Name = "pbOpenSaved"
        Me.pbOpenSaved.Size = New System.Drawing.Size(139, 98)
        Me.pbOpenSaved.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbOpenSaved.TabIndex = 8
        Me.pbOpenSaved.TabStop = False
        '
        'btnCurrentGARRERIAData
        '
        Me.btnCurrentGARRERIAData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCurrentGARRERIAData.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCurrentGARRERIAData.Location = New System.Drawing.Point(175, 141)
        Me.btnCurrentGARRERIAData.Name = "btnCurrentGARRERIAData"
        Me.btnCurrentGARRERIAData.Size = New System.Drawing.Size(271, 52)
        Me.btnCurrentGARRERIAData.TabIndex = 6
        Me.btnCurrentGARRERIAData.Text = "Download Current GARRERIA Dataset"
        Me.btnCurrentGARRERIAData.UseVisualStyleBackColor = True
        '
        'pbGARRERIAData
        '
        Me.pbGARRERIAData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbGARRERIAData.Image = CType(resources.GetObject("pbGARRERIAData.Image"), System.Drawing.Image)
        Me.pbGARRERIAData.Location = New System.Drawing.Point(21, 115)
        Me.pbGARRERIAData.Name = "pbGARRERIAData"
        Me.pbGARRERIAData.Size = New System.Drawing.Size(139, 98)
        Me.pbGARRERIAData.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbGARRERIAData.TabIndex = 7
        Me.pbGARRERIAData.TabStop = False
        '
        'btnStudyGuide
        '
        Me.btnStudyGuide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStudyGuide.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStudyGuide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnStudyGuide.Location = New System.Drawing.Point(175, 38)
        Me.btnStudyGuide.Name = "btnStudyGuide"
        Me.btnStudyGuide.Size = New System.Drawing.Size(271, 52)
        Me.btnStudyGuide.TabIndex = 3
        Me.btnStudyGuide.Text = "Download Textbook Dataset"
        Me.btnStudyGuide.UseVisualStyleBackColor = True
        '
        'pbStudyguide
        '
        Me.pbStudyguide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbStudyguide.Image = CType(resources.GetObject("pbStudyguide.Image"), System.Drawing.Image)
        Me.pbStudyguide.Location = New System.Drawing.Point(21, 11)
        Me.pbStudyguide.Name = "pbStudyguide"
        Me.pbStudyguide.Size = New System.Drawing.Size(139, 98)
        Me.pbStudyguide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbStudyguide.TabIndex = 2
        Me.pbStudyguide.TabStop = False
        '
        'frmDataSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(481, 392)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.btnOpenSaved)
        Me.Controls.Add(Me.btnStudyGuide)
        Me.Controls.Add(Me.pbOpenSaved)
        Me.Controls.Add(Me.pbStudyguide)
        Me.Controls.Add(Me.btnCurrentGARRERIAData)
        Me.Controls.Add(Me.pbGARRERIAData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDataSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Data"
        CType(Me.pbCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOpenSaved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGARRERIAData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStudyguide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbCancel As System.Windows.Forms.PictureBox
    Friend WithEvents btnOpenSaved As System.Windows.Forms.Button
    Friend WithEvents pbOpenSaved As System.Windows.Forms.PictureBox
    Friend WithEvents btnCurrentGARRERIAData As System.Windows.Forms.Button
    Friend WithEvents pbGARRERIAData As System.Windows.Forms.PictureBox
    Friend WithEvents btnStudyGuide As System.Windows.Forms.Button
    Friend WithEvents pbStudyguide As System.Windows.Forms.PictureBox
End Class
