''' <summary>
''' Search dialog that forwards the typed text to frmValuation, using findNext when the first radio
''' button is checked and findNextTicker otherwise. Find First searches from index 0, and Find Next
''' searches from lastFound plus one.
''' </summary>
Public Class frmFind

    ''' <summary>
    ''' Nothing in this class assigns this field, so it holds 0 until set; Find Next then starts at
    ''' index 1.
    ''' </summary>
    Public lastFound As Integer
    Private Sub btnFindFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindFirst.Click
        If RadioButton1.Checked Then
            frmValuation.findNext(txtStockName.Text, 0)
        Else
            frmValuation.findNextTicker(txtStockName.Text, 0)
        End If

    End Sub

    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        If RadioButton1.Checked Then
            frmValuation.findNext(txtStockName.Text, lastFound + 1)
        Else
            frmValuation.findNextTicker(txtStockName.Text, lastFound + 1)
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            ' The label colour changes with the mode, green for name search and navy for ticker
            ' search.
            setlabeltext(Label1, "Stock name begins with", Color.DarkGreen, Color.White)
        Else
            setlabeltext(Label1, "Ticker begins with", Color.Navy, Color.White)
        End If
    End Sub

    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        setlabeltext(Label1, "Stock name begins with", Color.DarkGreen, Color.White)
    End Sub

    ''' <summary>
    ''' Pressing Enter runs Find First, so it restarts the search from index 0 instead of continuing
    ''' past lastFound.
    ''' </summary>
    Private Sub txtStockName_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStockName.KeyUp
        If e.KeyCode = Keys.Enter Then
            btnFindFirst.PerformClick()
        End If
    End Sub
End Class
