''' <summary>
''' Dialog that collects a new stock's name, classification, filing type and tickers. The caller
''' (Datasets, Create New Stock) runs initialize, shows it and reads the fields unless boolCancel.
''' </summary>
Public Class frmNewStock
    ''' <summary>
    ''' Stays True unless OK is pressed, so closing the window counts as Cancel.
    ''' </summary>
    Public boolCancel As Boolean = True

    Public Sub initialize()
        ' Index 0 is a placeholder; the caller treats it as no choice.
        cmbFilingType.Items.Clear()
        cmbFilingType.Items.Add("Filing Type")
        If contentFilingType = "" Then
            setLinkFiles(cmbFilingType)
            setTickerRules()
        Else
            For Each ftype As String In filingTypes.Keys
                cmbFilingType.Items.Add(ftype)
            Next
        End If
        cmbFilingType.SelectedIndex = 0

        ' The ticker types a security has, plus the "Yahoo Ticker" that blank tickers fall back to.
        Dim tickerLabels As ArrayList = (New clsSecurity).tickerTypes
        If Not tickerLabels.Contains("Yahoo Ticker") Then tickerLabels.Insert(0, "Yahoo Ticker")
        dgTickers.Rows.Clear()
        For Each strLabel As String In tickerLabels
            dgTickers.Rows.Add(strLabel, "")
        Next
    End Sub

    ''' <summary>
    ''' Ticker label to the symbol typed for it, "" where none was typed.
    ''' </summary>
    Public Function getTickers() As Dictionary(Of String, String)
        Dim tickers As New Dictionary(Of String, String)
        For Each r As DataGridViewRow In dgTickers.Rows
            tickers(CStr(r.Cells(0).Value)) = Trim(CStr(r.Cells(1).Value))
        Next
        Return tickers
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        dgTickers.EndEdit()
        boolCancel = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        boolCancel = True
        Me.Close()
    End Sub
End Class
