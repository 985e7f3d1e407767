' Handles the valuation form's menus, toolbar labels and stock search. findNext scans the
' cmbSecurity list from a start index, wrapping around once, for an item whose name starts with
' the search text, ignoring case. If the list has no match it searches the whole security
' dictionary and offers to add the match through addFoundStock; every outcome is reported on
' frmFind's status label. The other handlers open companion forms, start a dataset download or
' saved-dataset load, set the proxy, and move embedded frmViewer instances (v3, v4, vList) in
' place of the browsers. Each layout or proxy change is written to MySettings and saved straight
' away so it persists.
Imports Microsoft.Office.Interop
Imports System.Data

Partial Public Class frmValuation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only after findNext finds no match in cmbSecurity but finds one in the security
    ''' dictionary. Yes appends the name to the combo and selects it; either answer leaves its own
    ''' text on frmFind's status label, and findNext returns without overwriting it.
    ''' </summary>
    Private Sub addFoundStock(ByVal strStockName As String)
        If myMsgBox("Stock " & strStockName & " is in the dataset but not in your subset.  Would you like to add it to your subset?", MsgBoxStyle.YesNo) = vbYes Then
            cmbSecurity.Items.Add(strStockName)
            cmbSecurity.SelectedItem = strStockName
            frmFind.lblStatus.Text = "Found and Added: " & strStockName
        Else
            frmFind.lblStatus.Text = "Found but not added: " & strStockName
        End If
    End Sub
    ''' <summary>
    ''' Matches by case-insensitive prefix, so "ap" finds "Apple". The search is circular: with 5
    ''' items and iStart 3 it checks items 3 and 4, then 0, 1 and 2. The first match is selected and
    ''' its index is stored in frmFind.lastFound.
    ''' </summary>
    Public Sub findNext(ByVal sName As String, ByVal iStart As Integer)
        Dim s As String = ""
        Dim bFound As Boolean = False
        ' Without a dataset or any listed stocks there is nothing to search; this also protects
        ' the Items(n) lookups below.
        If security Is Nothing OrElse security.Count = 0 OrElse cmbSecurity.Items.Count = 0 Then
            frmFind.lblStatus.Text = "No stocks defined or selected"
            Exit Sub
        End If
        ' A start index past the end wraps to 0, so a repeated search that has reached the last
        ' item starts again from the top.
        If iStart >= cmbSecurity.Items.Count Then iStart = 0
        For n As Integer = iStart To cmbSecurity.Items.Count - 1
            s = cmbSecurity.Items(n).ToString
            If s.ToLower.StartsWith(sName.ToLower) Then
                cmbSecurity.SelectedItem = s
                frmFind.lastFound = cmbSecurity.SelectedIndex
                bFound = True
                Exit For
            End If
        Next
        ' The second pass covers the items before iStart that the first pass skipped; when iStart
        ' is 0 the first pass has already scanned the whole list.
        If iStart > 0 And Not bFound Then
            For n As Integer = 0 To iStart - 1
                s = cmbSecurity.Items(n).ToString
                If s.ToLower.StartsWith(sName.ToLower) Then
                    cmbSecurity.SelectedItem = s
                    frmFind.lastFound = cmbSecurity.SelectedIndex
                    bFound = True
                    Exit For
                End If
            Next
        End If

        'not defined locally but in dataset
        If Not bFound Then
            ' The first prefix match in the dictionary's enumeration order is offered. Exit Sub
            ' returns at once so the status text set by addFoundStock stays.
            Dim sec As clsSecurity
            For Each sec In security.Values
                If sec.stockName.ToLower.StartsWith(sName.ToLower) Then
                    addFoundStock(sec.stockName)
                    Exit Sub
                End If
            Next
        End If

        ' s still holds the last item examined, which is the matched item whenever bFound is True.
        If Not bFound Then
            frmFind.lblStatus.Text = "Stock not found"
        Else
            frmFind.lblStatus.Text = "Found : " & s
        End If

        s = Nothing
    End Sub
    ''' <summary>
    ''' Focuses the tips browser and sends Ctrl+F to it so the browser's own find box opens;
    ''' DoEvents lets the focus change happen before the keystroke is sent.
    ''' </summary>
    Private Sub lblFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFind.Click
        browserTips.Select()
        Application.DoEvents()
        SendKeys.Send("^f")

    End Sub

    ''' <summary>
    ''' Browser shortcuts are switched on only around the Ctrl+F keystroke and switched off
    ''' afterwards, so this browser ignores other shortcut keys the rest of the time.
    ''' </summary>
    Private Sub lblFindRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFindRight.Click
        browserRight.WebBrowserShortcutsEnabled = True
        browserRight.Select()
        Application.DoEvents()
        SendKeys.Send("^f")
        Application.DoEvents()
        browserRight.WebBrowserShortcutsEnabled = False
    End Sub


    Private Sub UseIEProxyWhenDownloadingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseIEProxyWhenDownloadingToolStripMenuItem.Click
        ' Checked is read before it is toggled, so False here means the user is turning the system
        ' proxy on. Each branch sets one of myWebProxy and myProxy and clears the other.
        If UseIEProxyWhenDownloadingToolStripMenuItem.Checked = False Then
            MySettings.IEProxy = True
            MySettings.save()
            myWebProxy = Net.WebRequest.GetSystemWebProxy
            myProxy = Nothing
            UseIEProxyWhenDownloadingToolStripMenuItem.Checked = True
        Else
            MySettings.IEProxy = False
            MySettings.save()
            ' The manual-proxy branch uses a WebProxy with no address that sends the current
            ' Windows credentials.
            myProxy = New Net.WebProxy
            myProxy.UseDefaultCredentials = True
            myWebProxy = Nothing
            UseIEProxyWhenDownloadingToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' boolExcelOverride works as a one-shot flag: when it is set, the next navigation is
    ''' cancelled, and it is cleared on every navigation whether or not one was cancelled.
    ''' </summary>
    Private Sub browserTips_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles browserTips.Navigating
        If boolExcelOverride Then
            e.Cancel = True
        End If
        boolExcelOverride = False
    End Sub

    Private Sub browserRight_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles browserRight.Navigated

    End Sub

    Private Sub browserRight_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles browserRight.Navigating

    End Sub

    Private Sub lblHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHome.Click
        showValTutHelp()
    End Sub

    ''' <summary>
    ''' The navigation labels act as links by switching the form's cursor to a hand while the mouse
    ''' is over them and back to an arrow when it leaves.
    ''' </summary>
    Private Sub lblBack_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBack.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub lblBack_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBack.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub lblHome_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHome.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub lblHome_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHome.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub lblForward_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblForward.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub lblForward_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblForward.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub lblRefresh_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRefresh.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub lblRefresh_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRefresh.MouseLeave
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Shows frmFind owned by this form, or restores it if minimized, and keeps it above other
    ''' windows. btnSearch_Click does the same.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        If Not frmFind.Visible Then
            frmFind.Show(Me)
        End If
        If frmFind.WindowState = FormWindowState.Minimized Then
            frmFind.WindowState = FormWindowState.Normal
        End If
        frmFind.TopMost = True

    End Sub

    ''' <summary>
    ''' Opens the chosen spreadsheet from strGARRERIAPath &amp; stV &amp; "\xls\" in Excel, skipping
    ''' labels without ".xls". One Excel instance is created on first use and reused for later
    ''' selections.
    ''' </summary>
    Private Sub tsCMBXLS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCMBXLS.SelectedIndexChanged
        Try
            Dim co As comboBoxItems = tsCMBXLS.SelectedItem
            If co Is Nothing OrElse co.strLabel = "" Then
                Exit Sub
            End If
            If Not co.strLabel.ToLower.Contains(".xls") Then
                Exit Sub
            End If

            If myExcel Is Nothing Then
                myExcel = New Excel.ApplicationClass
            End If

            Dim strExcel As String = co.strLabel
            ' Excel's Workbooks collection starts at 1. Names are compared case-insensitively, and
            ' a workbook already open with the same name stops the load.
            For n As Integer = 1 To myExcel.Workbooks.Count
                If myExcel.Workbooks.Item(n).Name.ToLower = co.strLabel.ToLower Then
                    myMsgBox(co.strLabel & " is already loaded into Excel.  Before you can download it again, you must close the file in Excel")
                    Exit Sub
                End If
            Next

            Dim strPath As String = strGARRERIAPath & stV & "\xls\" & co.strLabel
            setlabeltext(lblStatus, "Please wait...", Color.Navy, Color.White)
            Me.Cursor = Cursors.WaitCursor
            myExcel.Workbooks.Open(strPath)

            myExcel.Visible = True

            setlabeltext(lblStatus, "Spreadsheet downloaded", Color.LightGreen, Color.Black)

        Catch ex As Exception
            ' Any exception ends up here, such as Excel failing to start or the file not opening.
            setlabeltext(lblStatus, "Error in spreadsheet download", Color.LightGreen, Color.Black)
        End Try

        ' Only the paths that reach the Open call or throw get here. The Exit Sub returns inside
        ' the Try skip these keystrokes and the cursor reset.
        SendKeys.Send("{ESC}")
        SendKeys.Send("{ESC}")
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' The calculator is filled with the selected security only when the combo text is a dictionary
    ''' key; otherwise it opens with whatever it held before. It is restored from either minimized
    ''' or maximized.
    ''' </summary>
    Private Sub OptionCalculatorToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionCalculatorToolStripMenuItem1.Click
        If security Is Nothing Then Exit Sub
        If security.ContainsKey(cmbSecurity.Text) Then
            frmOpCalc.populate(security.Item(cmbSecurity.Text))
        End If
        frmOpCalc.Show()
        If Not frmOpCalc.WindowState = FormWindowState.Normal Then
            frmOpCalc.WindowState = FormWindowState.Normal
        End If

        frmOpCalc.BringToFront()
    End Sub

    ''' <summary>
    ''' TopMost is set only when the form is first shown; later clicks only restore and raise it.
    ''' </summary>
    Private Sub RegressionCalculatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegressionCalculatorToolStripMenuItem.Click
        If security Is Nothing Then Exit Sub
        If Not frmRegression.Visible Then
            frmRegression.Show(Me)
            frmRegression.TopMost = True
        End If
        If Not frmRegression.WindowState = FormWindowState.Normal Then
            frmRegression.WindowState = FormWindowState.Normal
        End If
        frmRegression.BringToFront()

    End Sub

    ''' <summary>
    ''' Copies the form's screen area, using Location as screen coordinates, rather than drawing the
    ''' controls, so any window covering the form appears in the image too.
    ''' </summary>
    Private Sub ToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToClipboardToolStripMenuItem.Click
        Dim g As System.Drawing.Graphics = Nothing
        Dim bit As Bitmap = New Bitmap(Me.Width, Me.Height)
        Try
            g = Graphics.FromImage(bit)
            g.CopyFromScreen(Me.Location, New Point(0, 0), New Size(Me.Width, Me.Height))
            Clipboard.Clear()
            Clipboard.SetImage(bit)
        Finally
            If g IsNot Nothing Then g.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Prints the page in the right-hand browser through the browser's own print dialog.
    ''' </summary>
    Private Sub lblPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPrint.Click
        browserRight.ShowPrintDialog()
    End Sub

    ''' <summary>
    ''' Demo builds stop here with a status message; otherwise the history form is shown and
    ''' restored if minimized.
    ''' </summary>
    Private Sub HistoricalDataUtilityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoricalDataUtilityToolStripMenuItem.Click
        If boolDemoVersion Then
            setlabeltext(lblStatus, "You cannot export in the demo/evaluation versions", Color.Red, Color.Yellow)
            Exit Sub
        End If
        frmUSHistory.Show()

        If frmUSHistory.WindowState = FormWindowState.Minimized Then
            frmUSHistory.WindowState = FormWindowState.Normal
        End If


    End Sub

    ''' <summary>
    ''' Hides this form instead of closing it, so its state stays in memory, and brings the startup
    ''' form back in front.
    ''' </summary>
    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click

        hideOtherWindows(Me)
        Me.Hide()

        frmVTStartup.Show()
        frmVTStartup.WindowState = FormWindowState.Normal
        frmVTStartup.BringToFront()
    End Sub

    ''' <summary>
    ''' v4 is the floating viewer. A viewer the user has closed is disposed, so it is replaced, and
    ''' the replacement takes its place in vList so the list holds only live viewers.
    ''' </summary>
    Private Sub SECViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SECViewerToolStripMenuItem.Click
        If vList Is Nothing OrElse vList.Count = 0 Then
            vList = New List(Of frmViewer)
        End If

        If v4 Is Nothing Then
            v4 = New frmViewer
            vList.Add(v4)
        End If
        If v4.IsDisposed Then
            vList.Remove(v4)
            v4 = New frmViewer
            vList.Add(v4)
        End If
        Try
            ' A failed Show is ignored, and childForm is still set after DoEvents.
            v4.Show()
        Catch ex As Exception
            'no log
        End Try

        Application.DoEvents()
        v4.childForm = True

    End Sub

    ''' <summary>
    ''' loadViewers runs only while v1 is Nothing, so the bottom viewers are loaded on first use and
    ''' reused afterwards.
    ''' </summary>
    Private Sub SECViewersAtBottomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SECViewersAtBottomToolStripMenuItem.Click
        If v1 Is Nothing Then
            loadViewers()
        End If
        showBottomViewers()
        MySettings.ViewInfo = False
        MySettings.save()
    End Sub
  
    ''' <summary>
    ''' Collapses splitBottom's first panel and shows the viewer splitter.
    ''' InformationBrowserAtBottomToolStripMenuItem_Click reverses each of these four settings.
    ''' </summary>
    Private Sub showBottomViewers()
        Panel5.Visible = False
        browserTips.Visible = False
        splitBottom.Panel1Collapsed = True
        splitBottomViewers.Visible = True
    End Sub
    Private Sub InformationBrowserAtBottomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformationBrowserAtBottomToolStripMenuItem.Click
        Panel5.Visible = True
        browserTips.Visible = True
        splitBottom.Panel1Collapsed = False
        splitBottomViewers.Visible = False
        MySettings.ViewInfo = True
        MySettings.save()

    End Sub

    ''' <summary>
    ''' ViewText False is saved so the choice of viewer over textbook persists.
    ''' </summary>
    Private Sub ReplaceTextbookWithSECViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceTextbookWithSECViewerToolStripMenuItem.Click
        replaceTextWithViewer()
        MySettings.ViewText = False
        MySettings.save()

    End Sub
    ''' <summary>
    ''' v3 is created once and embedded in splitTextbook.Panel2. TopLevel must be False before
    ''' Parent is assigned, because a top-level form cannot be placed inside a control. Later calls
    ''' only show it again and hide the textbook panel and browser.
    ''' </summary>
    Private Sub replaceTextWithViewer()
        If vList Is Nothing OrElse vList.Count = 0 Then
            vList = New List(Of frmViewer)
        End If
        If v3 Is Nothing Then
            v3 = New frmViewer
            vList.Add(v3)

            v3.childForm = True

            v3.noRHS = False
            v3.hideTextbook()
            v3.TopLevel = False
            v3.Dock = DockStyle.Fill
            v3.FormBorderStyle = FormBorderStyle.None

            v3.Parent = splitTextbook.Panel2
            Application.DoEvents()
        End If
        v3.Visible = True
        Panel4.Visible = False
        browserRight.Visible = False
    End Sub


    ''' <summary>
    ''' Opens frmFind the same way as Label1_Click.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If Not frmFind.Visible Then
            frmFind.Show(Me)
        End If
        If frmFind.WindowState = FormWindowState.Minimized Then
            frmFind.WindowState = FormWindowState.Normal
        End If
        frmFind.TopMost = True
    End Sub

    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick

    End Sub

    ''' <summary>
    ''' Demo builds cannot edit. The edit dialog is modal; after it closes, enableWindows and
    ''' showparameters(True) refresh the main form from the edited security.
    ''' </summary>
    Private Sub EditAllDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditAllDataToolStripMenuItem.Click
        If boolDemoVersion Then
            setlabeltext(lblStatus, "You cannot change data in the demo/evaluation versions", Color.Red, Color.Yellow)
            Exit Sub
        End If

        If security.ContainsKey(cmbSecurity.Text) Then
            Dim st As clsSecurity = security.Item(cmbSecurity.Text)
            frmDataEdit.setData(st, Nothing)
            frmDataEdit.ShowDialog()
            enableWindows()
            showparameters(True)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when a dataset has already been downloaded or opened; answering
    ''' No returns before the selection dialog. boolMarketUpdateOnly is cleared first so this counts
    ''' as a full dataset load.
    ''' </summary>
    Private Sub downloadDataMenu()
        boolMarketUpdateOnly = False
        If boolDownloadedDataset Or boolOpenedDataset Then
            If myMsgBox("This will delete the current dataset and replace it with the downloaded dataset.  Are you sure you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Me.Cursor = Cursors.Arrow
                Exit Sub
            End If
        End If
        checkLoginStatus(Me)
        Dim fData As frmDataSelect = modValuation.fData
        fData.ShowDialog(Me)
        enableWindows()
        ' A cancelled dialog (dataSelected Nothing) with a dataset already loaded does nothing;
        ' the next branch loads the study-guide dataset only when no dataset exists.
        If fData.dataSelected Is Nothing And Not security Is Nothing Then
        ElseIf fData.dataSelected Is Nothing Then
            Me.BringToFront()
            downloadGARRERIADataset(fData.datasets(fData.cDownloadStudyguide), DownloadDataAsyncronouslyToolStripMenuItem.CheckState, lblStatus)
        ElseIf fData.dataSelected = modValuation.fData.cOpenSavedData Then
            openSavedDataset()
            If security Is Nothing Then
                myMsgBox("The application needs a dataset to continue; the default dataset will be loaded.  You can change the dataset from the Data menu")
                downloadGARRERIADataset(fData.datasets(fData.cDownloadStudyguide), DownloadDataAsyncronouslyToolStripMenuItem.CheckState, lblStatus)
            End If
        ElseIf fData.datasets.ContainsKey(fData.dataSelected) Then
            Me.BringToFront()
            downloadGARRERIADataset(fData.datasets(fData.dataSelected), DownloadDataAsyncronouslyToolStripMenuItem.CheckState, lblStatus)
        Else
            Me.BringToFront()
            downloadGARRERIADataset(fData.datasets(fData.cDownloadStudyguide), DownloadDataAsyncronouslyToolStripMenuItem.CheckState, lblStatus)
        End If
        fData = Nothing
        Me.BringToFront()

    End Sub
    Private Sub DownloadDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadDataToolStripMenuItem.Click
        downloadDataMenu()
    End Sub

    ''' <summary>
    ''' Demo builds cannot add stocks. The new stock is built from the dialog's fields and added to
    ''' both the security dictionary and cmbSecurity under its stockName.
    ''' </summary>
    Private Sub CreateNewStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateNewStockToolStripMenuItem.Click
        If boolDemoVersion Then
            MsgBox("You cannot add a new stock in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If


        Dim frmNew As New frmNewStock
        frmNew.initialize()
        frmNew.ShowDialog()
        'add to combobox and dictionary
        With frmNew
            If .boolCancel Then Exit Sub
            Dim s As New clsSecurity
            s.secName = .txtStockName.Text
            ' An existing entry is never overwritten; the user is told to select it instead.
            If security.ContainsKey(s.secName) Then
                setlabeltext(lblStatus, "This stock is already in the dataset; you can edit it's parameters by selecting it", Color.DarkRed, Color.White)
                frmNew = Nothing
                Exit Sub
            End If
            If s.stockName = "" Then
                myMsgBox("The stock name cannot be blank")
                frmNew = Nothing
                Exit Sub
            End If
            s.sectorName = .txtSector.Text
            ' Blank sector, industry and SIC fields get fixed placeholder values.
            If s.sectorName = "" Then s.sectorName = "Demo Sector"
            s.industryName = .txtIndustry.Text
            If s.industryName = "" Then s.industryName = "Demo Industry"

            s.SICCode = .txtSIC.Text
            If s.SICCode = "" Then s.SICCode = "1234"

            Dim strTickerLabel As String
            Dim strTickerSymbol As String = ""
            For Each strTickerLabel In .getTickers.Keys
                strTickerSymbol = .getTickers(strTickerLabel)
                ' A blank ticker copies the "Yahoo Ticker" value: if that is "ABC" and another
                ' ticker label is blank, that label also gets "ABC".
                If strTickerSymbol = "" Then strTickerSymbol = .getTickers.Item("Yahoo Ticker")
                s.setTicker(strTickerLabel, strTickerSymbol)
            Next

            'adjust for nothin being chosen
            If .cmbFilingType.SelectedIndex > 0 Then
                s.filingType = .cmbFilingType.Text
            Else
                s.filingType = "10-K"
            End If

            ' filingTypes holds, for each filing type, newline-separated lines; each line is split
            ' on "=" and passed to setWebLink, so "label=url" becomes {"label", "url"}.
            Dim f() As String = Split(filingTypes.Item(s.filingType), Environment.NewLine)
            If f.Count = 0 Then Exit Sub
            For n As Integer = 0 To f.GetUpperBound(0)
                s.setWebLink(f(n).Split("="c))
            Next

            ' v(0) is unused; each field name goes into v(1) and its starting value "0" into v(2).
            Dim v(2) As String
            For Each item As String In s.getFieldList
                v(1) = item
                v(2) = "0"
                s.setField1(v)
            Next

            security.Add(s.stockName, s)
            cmbSecurity.Items.Add(s.stockName)
            cmbSecurity.SelectedItem = s.stockName

            ' initializeLists runs after the new stock is added and selected.
            initializeLists()

        End With
        frmNew = Nothing
    End Sub

    ''' <summary>
    ''' Deletes temporary files for each of three patterns: spreadsheets, archives and the "*.txtvt"
    ''' files.
    ''' </summary>
    Private Sub DeleteTemporaryFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTemporaryFilesToolStripMenuItem.Click
        deleteTempFiles("*.xls")
        deleteTempFiles("*.zip")
        deleteTempFiles("*.txtvt")
    End Sub

    ''' <summary>
    ''' Reverses replaceTextWithViewer by showing the textbook panel and browser again and hiding v3
    ''' if it exists. The choice is saved to MySettings.
    ''' </summary>
    Private Sub ShowTextbookToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTextbookToolStripMenuItem1.Click
        Panel4.Visible = True
        browserRight.Visible = True
        If v3 Is Nothing Then
        Else
            v3.Visible = False
        End If
        MySettings.ViewText = True
        MySettings.save()
    End Sub

    Private Sub AutofitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutofitToolStripMenuItem.Click
        DataGridView1.AutoResizeColumns()

    End Sub


    ''' <summary>
    ''' Opens the authentication form on its second tab (index 1), then re-enables the main windows
    ''' after the modal dialog closes.
    ''' </summary>
    Private Sub ChangePasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePasswordToolStripMenuItem.Click
        Dim ff As New frmAuthenticate
        ff.TabControl1.SelectedIndex = 1
        ff.ShowDialog()
        enableWindows()
    End Sub

    Private Sub LoadSequenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadSequenceToolStripMenuItem.Click
        myMsgBox(loadSequence)
    End Sub

    Private Sub tsCMBXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCMBXLS.Click

    End Sub
End Class
