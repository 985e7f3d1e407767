' Handles the valuation form's Excel export, the data-edit dialog, the font toggle, the two
' embedded browsers, dataset loading, clipboard copying and ticker search. Dataset loading first
' tries a cached copy under the temp folder and keeps it when its size equals the length the
' server reports; otherwise it downloads the file synchronously or asynchronously. Every loading
' path passes the text to updateMarketData or processDataContents, depending on
' boolMarketUpdateOnly, and then refreshes the security combo and lists. Excel work shares the
' form-level myExcel instance, which is created on first use and always written through its first
' workbook. strFileToDownLoad must be set before either download routine runs, because the cache
' file is written under that name.
Imports System.Xml.Serialization
Imports System.IO
Imports Ionic.Zip
Imports System.Net
Imports Microsoft.Office
Imports System.Threading
Imports System.Text
Imports Microsoft.Office.Interop

Partial Public Class frmValuation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decides what loaded dataset text is used for: True sends it to updateMarketData, and False
    ''' sends it to processDataContents, whose download paths also set boolGARRERIAData. The
    ''' market-update menu item sets it to True.
    ''' </summary>
    Private boolMarketUpdateOnly As Boolean

    ''' <summary>
    ''' Exports DataGridView1 to a sheet in the first workbook of myExcel, naming the sheet after
    ''' the selected tree node. A sheet with the same converted name is overwritten only if the user
    ''' agrees; otherwise a new sheet is added and filled.
    ''' </summary>
    Private Sub btnExportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportExcel.Click
        Dim xlSheet As Excel.Worksheet

        If boolDemoVersion Then
            setlabeltext(lblStatus, "You cannot export in the demo/evaluation versions", Color.Red, Color.Yellow)
            Exit Sub
        End If

        Try
            Dim myExportBase As New clsGARRERIAExcel

            Try
                ' myExcel outlives this call, so later exports and the spreadsheet links in the
                ' tips browser reuse the same Excel instance.
                If myExcel Is Nothing Then
                    myExcel = New Excel.ApplicationClass
                End If

                ' Workbooks(1) is used below, so at least one workbook has to exist first.
                If myExcel.Workbooks.Count = 0 Then
                    myExcel.Workbooks.Add()
                End If

                Dim xlSheetName As String
                xlSheetName = excelSheetName(TreeView1.SelectedNode.Text, TreeView1.SelectedNode.FullPath)

                ' The name is converted before the duplicate check, so it is compared in the form
                ' the sheet would actually carry.
                xlSheetName = myExportBase.convertSheetName(xlSheetName)
                For Each xlSheet In myExcel.Workbooks(1).Worksheets
                    If xlSheet.Name = xlSheetName Then
                        If myMsgBox("The sheet " & xlSheetName & " already exists; do you want to overwrite the data?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        Cursor = Cursors.WaitCursor
                        exportDataGridViewToExcel("", "", myExportBase, myExcel, xlSheet, DataGridView1, True)
                        Cursor = Cursors.Arrow
                        myExportBase = Nothing
                        xlSheet = Nothing
                        Exit Sub
                    End If
                Next

                ' Reached only when no existing sheet matched. Worksheets.Add returns Object,
                ' hence the cast.
                xlSheet = CType(myExcel.Workbooks(1).Worksheets.Add(), Excel.Worksheet)
                xlSheet.Name = xlSheetName
                Cursor = Cursors.WaitCursor
                exportDataGridViewToExcel("", "", myExportBase, myExcel, xlSheet, DataGridView1, True)
                ' Releases the new sheet's COM wrapper at once instead of waiting for garbage
                ' collection; the overwrite branch above only clears the variable.
                If System.Runtime.InteropServices.Marshal.IsComObject(xlSheet) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlSheet)

            Catch ex As Exception
                ' When the message text contains this error code, the user is told Excel is busy,
                ' for example because a cell is being edited.
                If ex.Message.Contains("80010001") Then
                    myMsgBox("Excel is busy.  Please make sure you are not editing a cell in Excel and that no dialog boxes are open, and try again.  The system error message was: " & ex.Message, MsgBoxStyle.Critical)
                Else
                    myMsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                End If

                myExportBase = Nothing
                xlSheet = Nothing
            End Try

        Catch ex As Exception
            ' The inner Try catches everything after the helper is constructed, so only a failure
            ' to create the export helper reaches this point. The user may then open the interop
            ' download page in Internet Explorer.
            If myMsgBox("Error creating Excel worksheet.  This functionality requires Excel 2007 or later to be installed on your computer and the Excel PIA Interop Libraries from Microsoft. Would you like to go to the Microsoft download site to obtain these libraries?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            Process.Start("IExplore.exe", "http://www.microsoft.com/downloads/details.aspx?familyid=59DAEBAA-BED4-4282-A28C-B864D8BFA513&displaylang=en")
        End Try

        ' Clears the wait cursor on paths that fall through, including the inner Catch, which
        ' leaves it set.
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Opens the modal data editor for the security named in cmbSecurity. Other windows are hidden
    ''' during the session and restored afterwards. Nothing happens if the combo text is not a key
    ''' of security.
    ''' </summary>
    Private Sub btnPasteExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPasteExcel.Click
        If boolDemoVersion Then
            setlabeltext(lblStatus, "You cannot change data in the demo/evaluation versions", Color.Red, Color.Yellow)
            Exit Sub
        End If

        Dim myWindowsState As Dictionary(Of Form, FormWindowState)

        If security.ContainsKey(cmbSecurity.Text) Then
            Dim s As clsSecurity
            Try
                ' If hiding fails, myWindowsState stays Nothing and the restore step below is
                ' skipped.
                myWindowsState = hideOtherWindows(Me)
            Catch ex As Exception
                myWindowsState = Nothing
            End Try

            s = security(cmbSecurity.Text)

            frmDataEdit.setData(s, DataGridView1)
            ' ShowDialog blocks until the editor closes, so the refresh below sees the edited
            ' data.
            frmDataEdit.ShowDialog()
            enableWindows()
            showparameters(True)

            Try
                ' Errors while restoring windows are swallowed so the form still comes to the
                ' front.
                If Not myWindowsState Is Nothing Then showOtherWindows(myWindowsState)
            Catch ex As Exception

            End Try

            BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Font.Style is read-only, so bold or regular is applied by building a new Font from each
    ''' current font. This covers the four tree views and both default cell styles of the grid.
    ''' </summary>
    Private Sub setFontBold(ByVal boolBold As Boolean)
        If boolBold Then
            TreeView1.Font = New Font(TreeView1.Font, FontStyle.Bold)
            tvDisc1.Font = New Font(tvDisc1.Font, FontStyle.Bold)
            tvDisc2.Font = New Font(tvDisc2.Font, FontStyle.Bold)
            tvSupport.Font = New Font(tvSupport.Font, FontStyle.Bold)
            DataGridView1.DefaultCellStyle.Font = New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Bold)
            With DataGridView1.AlternatingRowsDefaultCellStyle
                .Font = New Font(.Font, FontStyle.Bold)
            End With
        Else
            TreeView1.Font = New Font(TreeView1.Font, FontStyle.Regular)
            tvDisc1.Font = New Font(tvDisc1.Font, FontStyle.Regular)
            tvDisc2.Font = New Font(tvDisc2.Font, FontStyle.Regular)
            tvSupport.Font = New Font(tvSupport.Font, FontStyle.Regular)
            DataGridView1.DefaultCellStyle.Font = New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Regular)
            With DataGridView1.AlternatingRowsDefaultCellStyle
                .Font = New Font(.Font, FontStyle.Regular)
            End With
        End If
    End Sub

    ''' <summary>
    ''' The menu item's Checked state is used directly as the bold flag.
    ''' </summary>
    Private Sub BoldFontToolStripMenuItem_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles BoldFontToolStripMenuItem.Click
        setFontBold(BoldFontToolStripMenuItem.Checked)
    End Sub

    Private Sub ToolStripMenuOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuOpenFile.Click
        openSavedDataset()
    End Sub

    Private Sub ToolStripMenuItemSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSaveFile.Click
        saveToDisk(False, False)
    End Sub

    ''' <summary>
    ''' These four label handlers drive browserRight; the Tips handlers below do the same for
    ''' browserTips.
    ''' </summary>
    Private Sub lblBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBack.Click
        browserRight.GoBack()
    End Sub

    Private Sub lblForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblForward.Click
        browserRight.GoForward()
    End Sub

    Private Sub lblRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRefresh.Click
        browserRight.Refresh()
    End Sub

    Private Sub lblStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStop.Click
        browserRight.Stop()
    End Sub

    Private Sub lblTipsBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTipsBack.Click
        browserTips.GoBack()
    End Sub

    Private Sub lblTipsForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTipsFwd.Click
        browserTips.GoForward()
    End Sub

    Private Sub lblTipsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTipsRefresh.Click
        browserTips.Refresh()
    End Sub

    Private Sub lblTipsStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTipsStop.Click
        browserTips.Stop()
    End Sub

    Private Sub lblTipsSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTipsSearch.Click
        browserTips.Navigate("http://www.google.com")
    End Sub

    Private Sub cmbTipsURL_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTipsURL.KeyUp
        ' Keys.Enter and Keys.Return have the same value, so either test matches the Enter key.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            navigateBrowser(browserTips, cmbTipsURL)
        End If
    End Sub

    ''' <summary>
    ''' Attached to every link's onclick by browserTips_DocumentCompleted. Links without ".xls"
    ''' simply navigate. For spreadsheet links, a usable temp folder means the file is downloaded as
    ''' ticker plus "_financial_report.xls" and opened in Excel, or an open copy is activated.
    ''' boolExcelOverride ends True only when Excel took the file.
    ''' </summary>
    Private Sub browserOnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim elem As HtmlElement = browserTips.Document.ActiveElement
            ' The active element is the link just clicked, so its href is the target.
            Dim myLink As String = elem.GetAttribute("href")

            ' Reset on every click so a True left by an earlier click is not carried over.
            boolExcelOverride = False

            ' The test is case-insensitive and also matches ".xlsx" links.
            If myLink.ToLower.Contains(".xls") = False Then
                browserTips.Navigate(New Uri(myLink))
                Exit Sub
            End If
            Dim strTicker As String, strFolder As String, strFileName As String
            strTicker = security(cmbSecurity.Text).getTicker("Yahoo Ticker")

            ' An empty result selects the branch that leaves the download to the browser.
            strFolder = tempWriteAccess()

            If myExcel Is Nothing Then
                myExcel = New Excel.ApplicationClass
            End If

            If strFolder = "" Then
                For iNum As Integer = 1 To myExcel.Workbooks.Count
                    ' Workbook indexes in Excel start at 1. Navigation is refused while a workbook
                    ' named financial_report.xls is open.
                    If myExcel.Workbooks(iNum).Name.ToLower = "financial_report.xls" Then
                        myMsgBox("Financial_Report.xls is already loaded into Excel.  Before you can download it again, you must close or rename the open file in Excel")
                        Exit Sub
                    End If
                Next
                browserTips.Navigate(New Uri(myLink))
            Else
                ' Prefixing the ticker keeps files for different securities apart; ticker ABC
                ' gives ABC_financial_report.xls.
                strFileName = strTicker & "_financial_report.xls"
                For iNum As Integer = 1 To myExcel.Workbooks.Count
                    ' If that file is already open it is brought forward instead of being
                    ' downloaded again.
                    If myExcel.Workbooks(iNum).Name.ToLower = strFileName.ToLower Then
                        myExcel.Workbooks(iNum).Activate()
                        boolExcelOverride = True
                        Exit Sub
                    End If
                Next
                ' Any download or open failure is swallowed and falls through to plain navigation
                ' below.
                Try
                    setlabeltext(lblStatus, "Downloading Excel Document...", Color.Navy, Color.White)
                    downLoadFile(myLink, strFolder & strFileName, Nothing, Nothing)
                    setlabeltext(lblStatus, "Download Complete", Color.LightGreen, Color.Black)
                    myExcel.Workbooks.Open(strFolder & strFileName)
                    myExcel.Visible = True
                    boolExcelOverride = True
                    Exit Sub
                Catch ex As Exception
                End Try
                browserTips.Navigate(New Uri(myLink))
            End If

        Catch ex As Exception
            ' Any failure, such as no active element or no matching security, leaves the flag
            ' False.
            boolExcelOverride = False
        End Try
    End Sub

    ''' <summary>
    ''' Syncs the URL combo, then hooks browserOnClick onto every link once the whole page has
    ''' loaded. DocumentCompleted can also fire for individual frames, hence the ReadyState check.
    ''' </summary>
    Private Sub browserTips_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles browserTips.DocumentCompleted
        browserNavigated(browserTips, cmbTipsURL)

        Try
            ' The document has finished loading
            If browserTips.ReadyState = WebBrowserReadyState.Complete Then
                Dim links As HtmlElementCollection = browserTips.Document.Links
                For Each element As HtmlElement In links
                    element.AttachEventHandler("onclick", AddressOf browserOnClick)
                Next element
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbTipsURL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipsURL.SelectedIndexChanged
        ' Skips navigation when the combo already shows the current page, for example after it was
        ' updated to match a finished load.
        If cmbTipsURL.Text <> browserTips.Url.ToString Then
            navigateBrowser(browserTips, cmbTipsURL)
        End If
    End Sub

    Private Sub DefaultScreenLayoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultScreenLayoutToolStripMenuItem.Click
        restoreDefaults()
    End Sub

    Private Sub SaveLayoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveLayoutToolStripMenuItem.Click
        saveSettings()
    End Sub

    Private Sub RestoreLayoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreLayoutToolStripMenuItem.Click
        restoreSettings()
    End Sub

    Private Sub btnStopCalcAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopCalcAll.Click
        ' Polled by the wait loop in downloadGARRERIADataAsync, which cancels the download when it
        ' sees True.
        boolStopCalcAll = True
    End Sub

    Private Sub splitUpDown_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitUpDown.SplitterMoved
        resizeAll()
    End Sub

    ''' <summary>
    ''' Loads the stocks file in market-update mode, so only market data is refreshed. Asynchronous
    ''' download follows the menu item's check state.
    ''' </summary>
    Private Sub UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem.Click
        boolMarketUpdateOnly = True
        downloadGARRERIADataset("stocks.txtvt", DownloadDataAsyncronouslyToolStripMenuItem.CheckState, lblStatus)
        showparameters(True)
    End Sub

    ''' <summary>
    ''' Sets strFileToDownLoad first, because the download routines write the cache under that name.
    ''' A cached file at tempFilePath &amp; "vt\" &amp; name is reused when its length matches the
    ''' server's; otherwise a fresh download is started.
    ''' </summary>
    Private Sub downloadGARRERIADataset(ByVal strFileName As String, ByVal chkAsync As CheckState, ByVal lbl As Label)
        strFileToDownLoad = strFileName
        Dim strFile As String

        strFile = tempFilePath & "vt\" & strFileToDownLoad

        If File.Exists(strFile) Then
            Dim dt As Date
            dt = File.GetLastWriteTime(strFile)
            ' Matching any one of year, month or day with today is enough to try the cache.
            If dt.Year = Now.Year Or dt.Month = Now.Month Or dt.Day = Now.Day Then
                ' Create a new request for the URL.
                Dim request As HttpWebRequest
                Try
                    ' Only the ContentLength of the response is used. The one-second timeout and
                    ' any other exception drop through to a fresh download.
                    request = WebRequest.Create(New Uri(strGARRERIAPath & stV & strFileName))
                    request.Timeout = 1000
                    Dim response As HttpWebResponse
                    response = request.GetResponse()
                    Dim lenServer As Long
                    lenServer = response.ContentLength()
                    response.Close()
                    request = Nothing

                    Dim fi As New FileInfo(strFile)
                    Dim lenLocal As Long
                    lenLocal = fi.Length

                    ' Size is the only freshness test: a 52340-byte cache against a server length
                    ' of 52340 is reused, while any difference downloads again.
                    If lenLocal = lenServer Then
                        Dim strData As String
                        strData = readFile(strFile)
                        If boolMarketUpdateOnly Then
                            updateMarketData(strData)
                        Else
                            processDataContents(strData)
                        End If
                        autoSizeComboBox(cmbSecurity)
                        initializeLists()

                        ' Setting SelectedIndex on an empty combo throws
                        ' ArgumentOutOfRangeException, hence the count check.
                        If cmbSecurity.Items.Count > 0 Then
                            cmbSecurity.SelectedIndex = 0
                        End If

                        setlabeltext(lbl, "GARRERIA Dataset successfully read", Color.DarkRed, Color.White)
                        boolOpenedDataset = True
                        Exit Sub
                    End If


                Catch ex As Exception
                End Try
            End If
        End If
        setlabeltext(lbl, "Connecting to server to download GARRERIA dataset", Color.Orange, Color.White)
        ' The asynchronous path returns once its wait loop ends; processing of the result happens
        ' in DownloadCompleted.
        If chkAsync = CheckState.Checked Then
            downloadGARRERIADataAsync(strGARRERIAPath & stV & strFileName, lbl)
        Else
            ' A failed synchronous download exits before boolDownloadedDataset is set.
            If Not downloadGARRERIAData(strGARRERIAPath & stV & strFileName, lbl) Then Exit Sub
            setlabeltext(lbl, "GARRERIA Dataset successfully downloaded", Color.DarkRed, Color.White)
            autoSizeComboBox(cmbSecurity)
            initializeLists()
            If cmbSecurity.Items.Count > 0 Then
                cmbSecurity.SelectedIndex = 0
            End If
        End If

        ' Reached after any asynchronous attempt and after a successful synchronous download; the
        ' cache path exits earlier.
        boolDownloadedDataset = True
    End Sub

    ''' <summary>
    ''' Starts an asynchronous string download and pumps messages with DoEvents until the client is
    ''' idle. This keeps the UI and the stop button responsive while still blocking the caller.
    ''' Progress goes to DownloadProgress and the result goes to DownloadCompleted.
    ''' </summary>
    Private Sub downloadGARRERIADataAsync(ByVal strFileName As String, ByVal lbl As Label)
        Dim wClient As New WebClient

        Try
            setlabeltext(lbl, "Connecting to server....", Color.LightGreen, Color.Black)

            btnStopCalcAll.Visible = True
            ' Clears any earlier stop request so an old click does not cancel this download
            ' immediately.
            boolStopCalcAll = False

            ' Passes the logged-on user's credentials to an authenticating proxy.
            wClient.Proxy.Credentials = CredentialCache.DefaultCredentials
            AddHandler wClient.DownloadProgressChanged, AddressOf DownloadProgress
            AddHandler wClient.DownloadStringCompleted, AddressOf DownloadCompleted

            wClient.DownloadStringAsync(New Uri(strFileName))

            ' DoEvents lets btnStopCalcAll_Click run and set boolStopCalcAll. CancelAsync then
            ' makes DownloadCompleted see e.Cancelled and skip processing.
            While wClient.IsBusy = True
                Application.DoEvents()
                If boolStopCalcAll = True Then
                    wClient.CancelAsync()
                    lbl.Text = "Download Cancelled"
                    Exit While
                End If
            End While

        Catch ex As Exception
            wClient.CancelAsync()
            myMsgBox("An error occurred while trying to read the GARRERIA Valuation Tutor files. " & _
                     "Please check that you have an internet connection.", MsgBoxStyle.Information)
        End Try

        wClient = Nothing
        ' Hidden on every path, whether the download finished, was cancelled or failed.
        btnStopCalcAll.Visible = False

    End Sub

    ''' <summary>False when the dataset could not be read or processed; the user has been told.</summary>
    Private Function downloadGARRERIAData(ByVal strFileName As String, ByVal lbl As Label) As Boolean
        ' Downloads synchronously on the calling thread; the UI does not repaint until the whole
        ' body has been read.
        Dim wClient As New WebClient
        wClient.Proxy.Credentials = CredentialCache.DefaultCredentials

        Try

            setlabeltext(lbl, "Connecting to server....", Color.LightGreen, Color.Black)

            Dim strData As String

            Using reader As New StreamReader(wClient.OpenRead(strFileName))

                strData = reader.ReadToEnd()
                reader.Close()
            End Using
            ' The cache is written before processing, so the next load can compare its length with
            ' the server's.
            writeStringToFile(strData, tempFilePath & "vt\" & strFileToDownLoad)

            setlabeltext(lbl, "Download complete, processing data....", Color.LightGreen, Color.Black)
            If boolMarketUpdateOnly Then
                updateMarketData(strData)
            Else
                processDataContents(strData)
                setlabeltext(lbl, "GARRERIA Dataset downloaded successfully", Color.LightGreen, Color.Black)
                cmbSecurity.SelectedIndex = 0
                boolGARRERIAData = True
            End If
            ' Assigning the function name sets the result; if an exception occurs earlier, the
            ' function returns the default False.
            downloadGARRERIAData = True

        Catch ex As Exception
            myMsgBox("An error occurred while trying to read the GARRERIA Valuation Dataset file.  Please report the following error to GARRERIA: " & ex.ToString, MsgBoxStyle.Information)
        End Try

        wClient = Nothing
    End Function

    Private Sub DownloadProgress(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        ' Bytes are divided by 1024 and rounded by CInt, so 153600 bytes shows as 150 KB.
        lblStatus.Text = "Downloaded " & CInt(e.BytesReceived / 1024) & " of " & CInt(e.TotalBytesToReceive / 1024) & " KB, " & e.ProgressPercentage & "%"
        ' Repaints the label at once instead of waiting for the next paint message.
        lblStatus.Refresh()
    End Sub

    ''' <summary>
    ''' Handles the end of the asynchronous download. Cancelled downloads are ignored, and the
    ''' result is processed in the mode chosen by boolMarketUpdateOnly.
    ''' </summary>
    Private Sub DownloadCompleted(ByVal sender As Object, ByVal e As DownloadStringCompletedEventArgs)
        If e.Cancelled Then
            Exit Sub
        End If

        If e.Error IsNot Nothing Then
            Try
                ' Reading e.Result when Error is set throws, so the Catch below reports the
                ' failure in that case too.
                If e.Result Is Nothing Then
                    setlabeltext(lblStatus, "Error occurred during download; the file was not downloaded", Color.Red, Color.White)
                    Exit Sub
                End If
            Catch ex As Exception
                setlabeltext(lblStatus, "Error occurred during download; the file was not downloaded", Color.Red, Color.White)
                Exit Sub
            End Try
        End If

        Try
            setlabeltext(lblStatus, "Download complete, processing data....", Color.LightGreen, Color.Black)
            If boolMarketUpdateOnly Then
                updateMarketData(e.Result)
            Else
                processDataContents(e.Result)
                ' The cache is written only after processing succeeds, and only in full-dataset
                ' mode.
                writeStringToFile(e.Result, tempFilePath & "vt\" & strFileToDownLoad)
                setlabeltext(lblStatus, "GARRERIA Dataset downloaded successfully", Color.LightGreen, Color.Black)
                autoSizeComboBox(cmbSecurity)
                initializeLists()
                cmbSecurity.SelectedIndex = 0
                boolGARRERIAData = True
            End If
        Catch ex As Exception
            setlabeltext(lblStatus, "Error occurred while processing the downloaded data", Color.Red, Color.White)
        End Try
    End Sub

    ''' <summary>
    ''' Opens another non-modal support-links window. The List that keeps a reference to each one is
    ''' created on first use.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        If boolDemoVersion Then
            myMsgBox("You cannot view another ticker in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim frmInfo As New frmSupportLinks
        frmInfo.setSecurityList()

        frmInfo.Show()

        If myInfoWindows Is Nothing Then
            myInfoWindows = New List(Of frmSupportLinks)
        End If

        myInfoWindows.Add(frmInfo)
    End Sub

    Private Sub ValuationTutorcomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValuationTutorcomToolStripMenuItem.Click
        browserRight.Navigate("http://www.learning-site.example")
    End Sub

    Private Sub saveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        saveToDisk(False, True)
    End Sub

    ''' <summary>
    ''' Copies each security's secName, one per line, in the dictionary's enumeration order. An
    ''' empty dictionary leaves the clipboard unchanged.
    ''' </summary>
    Private Sub CopyStocKNamesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyStocKNamesToolStripMenuItem.Click
        If Not security Is Nothing Then
            If security.Count = 0 Then
                Exit Sub
            End If


            Dim s As clsSecurity = New clsSecurity
            Dim tempStr As StringBuilder

            tempStr = New StringBuilder

            For Each s In security.Values
                tempStr.Append(s.secName)
                tempStr.Append(Environment.NewLine)
            Next
            Clipboard.Clear()
            Clipboard.SetText(tempStr.ToString)

            tempStr = Nothing

            setlabeltext(lblStatus, "Copy complete", Color.Navy, Color.White)

        End If
    End Sub

    ''' <summary>
    ''' Same as the handler above, but copies only securities whose stockSelected flag is set.
    ''' </summary>
    Private Sub CopyNamesOfSeLectedStocksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyNamesOfSeLectedStocksToolStripMenuItem.Click
        If Not security Is Nothing Then
            If security.Count = 0 Then
                Exit Sub
            End If

            Dim s As clsSecurity = New clsSecurity
            Dim tempStr As StringBuilder

            tempStr = New StringBuilder

            For Each s In security.Values
                If s.stockSelected Then
                    tempStr.Append(s.secName)
                    tempStr.Append(Environment.NewLine)
                End If
            Next
            Clipboard.Clear()
            Clipboard.SetText(tempStr.ToString)

            tempStr = Nothing
            setlabeltext(lblStatus, "Copy complete", Color.Navy, Color.White)
        End If
    End Sub

    ''' <summary>
    ''' Copies every key of tickerSecurity, joined by newlines. The status text is shown even when
    ''' nothing was copied.
    ''' </summary>
    Private Sub CopyTickersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyTickersToolStripMenuItem.Click
        If Not tickerSecurity Is Nothing Then
            If tickerSecurity.Count > 0 Then
                Clipboard.Clear()
                Clipboard.SetText(String.Join(Environment.NewLine, tickerSecurity.Keys.ToArray))
            End If
        End If
        setlabeltext(lblStatus, "Copy complete", Color.Navy, Color.White)
    End Sub

    ''' <summary>
    ''' Shows frmFind owned by this form, restores it if minimized and keeps it above other windows.
    ''' </summary>
    Private Sub FindStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindStockToolStripMenuItem.Click
        If Not frmFind.Visible Then
            frmFind.Show(Me)
        End If

        If frmFind.WindowState = FormWindowState.Minimized Then frmFind.WindowState = FormWindowState.Normal
        frmFind.TopMost = True
    End Sub

    ''' <summary>
    ''' Searches tickerSecurity keys for a case-insensitive prefix match, starting at iStart and
    ''' wrapping around. A match already in cmbSecurity is selected and its index saved in
    ''' frmFind.lastFound; a match not in the combo is passed to addFoundStock.
    ''' </summary>
    Public Sub findNextTicker(ByVal sName As String, ByVal iStart As Integer)
        Dim str As String = ""
        Dim j As Integer
        Dim boolFound As Boolean = False

        If security Is Nothing OrElse security.Count = 0 OrElse cmbSecurity.Items.Count = 0 Then
            frmFind.lblStatus.Text = "No stocks defined or selected"
            Exit Sub
        End If

        ' A start at or past the end wraps to 0, so the search covers every key.
        If iStart >= tickerSecurity.Count Then iStart = 0

        For j = iStart To tickerSecurity.Count - 1
            ' A prefix match ignores case, so "ab" matches "ABC".
            If tickerSecurity.Keys(j).ToLower.StartsWith(sName.ToLower) Then
                str = tickerSecurity(tickerSecurity.Keys(j))
                If cmbSecurity.Items.Contains(str) Then
                    cmbSecurity.SelectedItem = str
                    frmFind.lastFound = cmbSecurity.SelectedIndex
                    boolFound = True
                    Exit For
                Else
                    ' The search ends here without updating the find form's status text.
                    addFoundStock(str)
                    Exit Sub
                End If
            End If
        Next

        ' The second pass covers the keys before iStart. With 10 keys and iStart 7, indexes 7 to 9
        ' are checked first, then 0 to 6.
        If iStart > 0 And boolFound = False Then
            For j = 0 To iStart - 1
                If tickerSecurity.Keys(j).ToLower.StartsWith(sName.ToLower) Then
                    str = tickerSecurity(tickerSecurity.Keys(j))
                    If cmbSecurity.Items.Contains(str) Then
                        cmbSecurity.SelectedItem = str
                        frmFind.lastFound = cmbSecurity.SelectedIndex
                        boolFound = True
                        Exit For
                    Else
                        addFoundStock(str)
                        Exit Sub
                    End If
                End If
            Next
        End If

        If boolFound = False Then
            frmFind.lblStatus.Text = "Ticker not found"
        Else
            frmFind.lblStatus.Text = "Found : " & str
        End If

        str = Nothing
    End Sub
End Class
