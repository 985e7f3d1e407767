' Serves as the startup menu that opens either the shared viewer window or the valuation window,
' then hides itself while those windows keep the process alive. Load makes sure the shared viewer
' list holds a viewer, and the show routines reuse its first entry. Each show routine paints an
' orange wait label, shows the target form, spins until it is visible, sets its window state, then
' clears the label and hides this form. Exiting ends the process only after the spreadsheet
' cleanup.
Imports Microsoft.Office.Interop
Public Class frmVTStartup

    ''' <summary>
    ''' End stops the whole process, including any hidden viewer or valuation window, so the
    ''' spreadsheet cleanup runs first, as it does for the exit icon.
    ''' </summary>
    Private Sub frmVTStartup_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '--try to clean up first
        cleanExcelInstances()
        End
    End Sub

    Private Sub frmVTStartup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Label1.Text = ""
        ' An existing non-empty list is kept as it is, so after Load the first entry that showSEC
        ' uses always exists.
        If vList Is Nothing OrElse vList.Count = 0 Then
            vList = New List(Of frmViewer)
            vList.Add(New frmViewer)
        End If
    End Sub

    Private Sub btnSEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSEC.Click
        showSEC()
        '--close this window
        Me.Hide()
    End Sub

    Private Sub showSEC()
        waitLabel()
        vList(0).Show()
        vList(0).WindowState = FormWindowState.Normal
        '--wait for window to become visible
        Do
        Loop While Not vList(0).Visible
        ' Re-checks after the form becomes visible and forces Normal again if it is minimized.
        If vList(0).WindowState = FormWindowState.Minimized Then
            vList(0).WindowState = FormWindowState.Normal
        End If
        '--clean up the waiting indicator
        Me.Label1.Text = ""
        Me.Label1.BackColor = Color.Transparent
        Me.Label1.Refresh()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Unlike the other buttons, this one hides the menu before the valuation window opens rather
    ''' than after.
    ''' </summary>
    Private Sub btnFSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFSA.Click
        Me.Hide()
        showFSA()
    End Sub
    ''' <summary>
    ''' Refresh and DoEvents let the orange label paint before Show runs.
    ''' </summary>
    Private Sub waitLabel()
        Me.Label1.Text = "Please wait..."
        Me.Label1.BackColor = Color.Orange
        Me.Label1.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub showFSA()
        waitLabel()
        frmValuation.Show()
        '--wait for window to become visible
        Do
        Loop While Not frmValuation.Visible
        ' The valuation window is always maximized, while the viewer is only restored to Normal.
        If frmValuation.WindowState <> FormWindowState.Maximized Then
            frmValuation.WindowState = FormWindowState.Maximized
        End If
        '--clean up the waiting indicator
        Me.Label1.Text = ""
        Me.Label1.Refresh()
        Me.Label1.BackColor = Color.Transparent
        Me.Hide()
    End Sub

    Private Sub pbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbExit.Click
        '--try to clean up first
        cleanExcelInstances()

        '---fini
        End
    End Sub

    Private Sub pbViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbViewer.Click
        showSEC()
        '--close this window
        Me.Hide()
    End Sub

    Private Sub pbFSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbFSA.Click
        showFSA()
        '--close this window
        Me.Hide()
    End Sub

    Private Sub pbInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbInfo.Click
        showAboutVT()
    End Sub

    Private Sub pbLegal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbLegal.Click
        Dim sb As String
        ' If opening the agreement page fails, the error is ignored and the notice below is still
        ' shown.
        Try
            System.Diagnostics.Process.Start("http://www.valuation-tutor.example/agreement.htm")
        Catch ex As Exception
        End Try
        sb = Application.ProductName + Environment.NewLine + "(C) " + Now.Year.ToString + " " + Application.CompanyName
        sb = sb + Environment.NewLine + "This computer program is protected by copyright law and international treaties. Any reproduction or unauthorized distribution of this program or any portion of it is strictly prohibited"
        sb = sb + Environment.NewLine + "Use of this program is restricted by the terms and conditions at http://www.valuation-tutor.example/agreement.htm "

        frmMessage.Label1.Text = sb
        ' Modal, so the menu waits until the notice is closed.
        frmMessage.ShowDialog()
    End Sub
End Class
