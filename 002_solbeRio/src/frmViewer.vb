' Loads a compressed, "="-delimited index of company filings into a temp folder, downloading it
' again at most once per calendar day, and fills cmbName1 with one clsSECItem per company name.
' Picking a company fills cmbDate1, and picking a date then fills cmbForm1. With boolXLS False, a
' clsSECBook is downloaded and renders into dg. Otherwise a zipped workbook is fetched, extracted
' and opened in a shared Excel instance, and its sheets are copied into dg. Rows picked in dg can
' be copied into the dgCollect grid, and a second browser shows the textbook page. Several viewers
' can exist at once: they share vList, the server path globals and the Excel instances, and
' closing one hands focus to another.
Imports System.IO
Imports System.Net
Imports Microsoft.Office.Interop.Excel

Public Class frmViewer
    ''' <summary>
    ''' Sorted lines of the decompressed index; each usable line has at least six "="-separated
    ''' fields.
    ''' </summary>
    Dim indexLines() As String
    ''' <summary>
    ''' Keyed by company name (field 0). The same clsSECItem objects are added to cmbName1, so the
    ''' search can select them directly as combo items.
    ''' </summary>
    Dim secFileList As Dictionary(Of String, clsSECItem)
    ''' <summary>
    ''' Workbook shown in xls mode; displayFormXLS reads its sheets, and btnViewExcel reveals the
    ''' Excel window that holds it.
    ''' </summary>
    Public secDisplayBook As Workbook
    ''' <summary>
    ''' Created on first use in showFileXLS and reused for later selections, so a workbook that is
    ''' already open is shown again without reopening it.
    ''' </summary>
    Public mySECExcel As Microsoft.Office.Interop.Excel.Application
    Public cExcel As New clsGARRERIAExcel
    Private _childForm As Boolean = False
    Private _noRHS As Boolean = False
    Private boolStopDownload, boolDownloadSuccess, boolDownloadComplete As Boolean
    ''' <summary>
    ''' Set by formLoadEvents so that Load does not repeat it when the public method has already
    ''' been called on this instance.
    ''' </summary>
    Dim boolFormLoaded As Boolean
    Dim fieldSelected As String = ""
    ''' <summary>
    ''' Number of collector columns (A..F for 6) and also the length of each transferred row: name,
    ''' date and row label, then up to nCollect-3 values.
    ''' </summary>
    Dim nCollect As Integer = 6
    Dim mySECBook As clsSECBook
    ''' <summary>
    ''' Chooses the filing path: False uses clsSECBook text files; True uses zipped workbooks opened
    ''' through Excel interop.
    ''' </summary>
    Dim boolXLS As Boolean = False

    ''' <summary>
    ''' When True, dg_MouseUp shows no context menu and transferToCollector does nothing.
    ''' </summary>
    Public Property noRHS() As Boolean
        Get
            Return _noRHS
        End Get
        Set(ByVal value As Boolean)
            _noRHS = value
        End Set
    End Property
    ''' <summary>
    ''' Untyped property, so it holds an Object. Setting it True relabels the menu item to "Close";
    ''' setting it False leaves the label unchanged.
    ''' </summary>
    Public Property childForm()
        Get
            Return _childForm
        End Get
        Set(ByVal value)
            _childForm = value
            If value = True Then
                CloseToolStripMenuItem.Text = "Close"
            End If
        End Set
    End Property

    ''' <summary>
    ''' The form is hidden first and, except for child forms or a Windows shutdown or application
    ''' exit, closing is cancelled, so the viewer stays alive and can be shown again. Child forms
    ''' and those close reasons return before e.Cancel is set, so they really close.
    ''' </summary>
    Private Sub frmViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        If _childForm Then Exit Sub
        If e.CloseReason = CloseReason.WindowsShutDown Or e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        ' Hands focus to the first visible viewer in vList; the startup form is shown only when no
        ' viewer is visible.
        Dim firstVisible As Integer = -1
        For i As Integer = 0 To vList.Count - 1
            If vList.Item(i).Visible Then firstVisible = i : Exit For
        Next i
        If firstVisible = -1 Then
            frmVTStartup.Show()
            frmVTStartup.WindowState = FormWindowState.Normal
            frmVTStartup.BringToFront()
        Else
            vList.Item(firstVisible).Show()
            vList.Item(firstVisible).WindowState = FormWindowState.Normal
        End If
        e.Cancel = True
        Me.Hide()
    End Sub

    Public Sub formLoadEvents()
        ' The division gives a Double that is rounded into the Integer distance; for example, an
        ' outer width of 801 gives 400.5, which rounds to 400.
        splitOuter.SplitterDistance = splitOuter.Width / 2
        splitBrowser.SplitterDistance = splitBrowser.Height / 8
        splitCollector.SplitterDistance = splitCollector.Height / 8
        SplitGrid.SplitterDistance = SplitGrid.Height / 4

        ' Shortcuts and the context menu stay off for the textbook browser; lblFindRight switches
        ' shortcuts on only long enough to send Ctrl+F.
        browserRight.ScriptErrorsSuppressed = True
        browserRight.WebBrowserShortcutsEnabled = False
        browserRight.IsWebBrowserContextMenuEnabled = False
        browserRight.ScrollBarsEnabled = True
        ' When the server path contains the primary host marker, the textbook page is taken
        ' relative to it; otherwise a fixed absolute page is used. lblHome makes the same choice.
        If strGARRERIAPath.ToLower.Contains("primaryhost") Then
            browserRight.Navigate(strGARRERIAPath & stVText)
        Else
            browserRight.Navigate("http://www.primaryhost.example/public/texts/valuationtutor/valuationtutortext/fsatutortext.htm")
        End If


        browserSEC.ScriptErrorsSuppressed = True
        browserSEC.WebBrowserShortcutsEnabled = True
        browserSEC.IsWebBrowserContextMenuEnabled = True
        browserSEC.ScrollBarsEnabled = True
        browserSEC.Navigate("about:blank")


        ' Editing is programmatic only. Two blank columns and six rows act as a placeholder until
        ' displayFormTXTVT or displayFormXLS rebuilds the grid.
        With dg
            .AllowUserToAddRows = False
            .ReadOnly = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
            .RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .DefaultCellStyle.BackColor = Color.LightYellow
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .BackgroundColor = Color.LightGray
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns.Add("c1", "")
            .Columns.Add("c2", "")
            .Rows.Add(6)
            .Rows(0).Cells(0).Value = "The selected statement will appear here"
            .AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders)
            .AutoResizeColumns()
        End With
        ' Set before the index is handled, so an early Exit on a failed download still stops Load
        ' from running this method again.
        boolFormLoaded = True

        ' The cached index is refreshed when its write date differs from today in year, month or
        ' day. A file written yesterday at 23:59 is downloaded again at 00:01. A failed refresh is
        ' ignored here, and the older cached file is processed anyway.
        If IO.File.Exists(tempFilePath & "vt\" & garreriaIndexTxtvt) Then
            Dim myDate As Date = IO.File.GetLastWriteTime(tempFilePath & "vt\" & garreriaIndexTxtvt)
            If myDate.Year <> Now.Year Or myDate.Month <> Now.Month Or myDate.Day <> Now.Day Then
                downLoadGARRERIAIndex()
            End If
            processIndexFile(tempFilePath & "vt\" & garreriaIndexTxtvt)
        Else
            ' With no cached copy there is nothing to fall back on, so a failed download leaves
            ' the company combo unfilled.
            If downLoadGARRERIAIndex() = False Then
                myMsgBox("Unable to download the GARRERIA Index file.  You must have an internet connection and permissions to download temporary files to use the viewer.")
                Exit Sub
            End If

            processIndexFile(tempFilePath & "vt\" & garreriaIndexTxtvt)
        End If
    End Sub

    Private Sub frmViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If boolFormLoaded = False Then formLoadEvents()
        ' The collector grid is initialized first, and then its columns are rebuilt from nCollect.
        initializeDataGridView(dgCollect, False)
        setdgCollect()

    End Sub

    ''' <summary>
    ''' i is the offset, -1 or +1, and callers check the bounds first. The current row is removed
    ''' and reinserted at nRow+i, and the current cell is restored in the same column so that
    ''' repeated clicks keep moving the same row. For example, row 3 with i = -1 ends at row 2.
    ''' Exceptions are swallowed.
    ''' </summary>
    Private Sub MoveRow(ByVal i As Integer)

        Try
            If dgCollect.SelectedCells.Count = 0 Then Exit Sub
            Dim nRow As Integer = dgCollect.CurrentCell.RowIndex
            Dim nColumn As Integer = dgCollect.CurrentCell.ColumnIndex
            Dim selectedRow As DataGridViewRow = dgCollect.CurrentRow
            dgCollect.Rows.Remove(selectedRow)
            dgCollect.Rows.Insert(nRow + i, selectedRow)
            dgCollect.CurrentCell = dgCollect(nColumn, nRow + i)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Column names come from Chr(64+i): 1 gives "A" and 6 gives "F". Clearing the columns also
    ''' drops every row, which is how btnColClear empties the collector.
    ''' </summary>
    Private Sub setdgCollect()
        ' clear dg collect and set columns based on nCollect
        With dgCollect
            .Columns.Clear()
            For i As Integer = 1 To nCollect
                .Columns.Add(Chr(64 + i).ToString, Chr(64 + i).ToString)
            Next
            .MultiSelect = False
        End With
    End Sub
    ''' <summary>
    ''' Returns False when the temp folder cannot be created or the download throws; otherwise it
    ''' returns downLoadFile's result.
    ''' </summary>
    Private Function downLoadGARRERIAIndex() As Boolean
        ' create temp folder
        Try
            If Not Directory.Exists(tempFilePath & "vt") Then
                Directory.CreateDirectory(tempFilePath & "vt")
            End If
        Catch ex As Exception
            myMsgBox("Unable to create temporary folder")
            Return False
        End Try
        Try
            Return downLoadFile(strGARRERIAPath & stV & "sec_edgar/garreriaSECIndex.txtvt", tempFilePath & "vt\" & garreriaIndexTxtvt, Nothing, Nothing)
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub processIndexFile(ByVal fName As String)
        ' The text is read from the fixed cached path, then decompressed and split on the platform
        ' newline.
        Dim txt As String = readFile(tempFilePath & "vt\" & garreriaIndexTxtvt)
        txt = Decompress(txt)
        indexLines = Split(txt, Environment.NewLine)
        ' Sorting orders the companies alphabetically by their leading name field before they are
        ' added to the combo.
        Array.Sort(indexLines)
        secFileList = New Dictionary(Of String, clsSECItem)
        Dim secItem As clsSECItem = New clsSECItem
        ' Index 0 is a placeholder item; the real companies start at index 1.
        secItem.secName = "Select Company.."
        cmbName1.Items.Clear()
        cmbName1.Items.Add(secItem)
        For i As Integer = 0 To indexLines.GetUpperBound(0)
            Dim stSplit() As String = Split(indexLines(i), "=")
            ' Lines with fewer than six fields are skipped, such as a blank trailing line. In
            ' "Name=123=x=a=TKR=b", field 0 is the name, field 1 the CIK and field 4 the ticker;
            ' fields 3 and 5 go to addFileName, and field 2 is not used.
            If stSplit.GetUpperBound(0) < 5 Then Continue For
            ' Repeated names merge: the first line creates the item and its combo entry, and later
            ' lines only add file entries, so each company appears once.
            If Not secFileList.ContainsKey(stSplit(0)) Then
                secItem = New clsSECItem
                secItem.secName = stSplit(0)
                secItem.CIK = stSplit(1)
                secItem.ticker = stSplit(4)
                secItem.addFileName(stSplit(3), stSplit(5))
                secFileList.Add(secItem.secName, secItem)

                cmbName1.Items.Add(secItem)
            Else
                secItem = secFileList(stSplit(0))
                secItem.addFileName(stSplit(3), stSplit(5))
            End If
        Next i
        If cmbName1.Items.Count > 1 Then
            ' Selecting index 1 raises SelectedIndexChanged, which loads the dates of the first
            ' real company.
            cmbName1.SelectedIndex = 1
        End If
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Hide()
        If _childForm Then Exit Sub
        frmVTStartup.Show()
        frmVTStartup.WindowState = FormWindowState.Normal
        frmVTStartup.BringToFront()
    End Sub

    Private Sub frmViewer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            splitOuter.Left = 10
            splitOuter.Width = (Me.ClientRectangle.Width) - 10
            splitOuter.Height = (Me.ClientRectangle.Height) - splitOuter.Top - lblStatus1.Height - 5
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmbName1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbName1.SelectedIndexChanged
        checkLoginStatus(Me)
        ' In demo mode any choice above index 1 is reset to 1. That assignment raises the event
        ' again, which runs stockSelected, so Exit Sub stops it from running twice.
        If boolDemoVersion Then
            If cmbName1.Items.Count > 1 And cmbName1.SelectedIndex > 1 Then
                myMsgBox("In the demo version, you can only see the first stock; the information below is for the first stock in the list")
                If cmbName1.Items.Count > 0 Then
                    cmbName1.SelectedIndex = 1
                    Exit Sub
                End If
            End If
        End If
        stockSelected()
    End Sub

    Private Sub stockSelected()
        ' The Excel button stays disabled until a statement is displayed. setDates fills cmbDate1,
        ' and its selection change drives dateSelected.
        btnViewExcel.Enabled = False
        Dim mySEC As clsSECItem = cmbName1.SelectedItem
        mySEC.setDates(cmbDate1)
    End Sub

    ''' <summary>
    ''' Returns True only when a response arrives within the 3000 ms timeout; any exception gives
    ''' False. The response is closed to release the connection.
    ''' </summary>
    Private Function CheckAddress(ByVal URL As String) As Boolean
        Try
            Dim request As WebRequest = WebRequest.Create(URL)
            request.Timeout = 3000
            Dim response As WebResponse = request.GetResponse
            response.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    Private Sub showTheFileXLS(ByVal localFileName As String)
        If showFileXLS(localFileName) = True Then Exit Sub
        setlabeltext(lblStatus1, "There was a problem showing the filing: " & cmbName1.Text & ":" & cmbDate1.Text & ". Please notify support@helpdesk.example.  Thank you", Color.Red, Color.Yellow)

    End Sub

    ''' <summary>
    ''' Folder parts are stripped from entry names so that every file extracts flat into the vt temp
    ''' folder, overwriting existing copies. dateSelected relies on this when it looks for the
    ''' workbook at a flat path.
    ''' </summary>
    Private Sub unzipFile(ByVal localZip As String)
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(localZip)
            Dim zipEntries As List(Of Ionic.Zip.ZipEntry) = zip.Entries.ToList
            For Each entry As Ionic.Zip.ZipEntry In zipEntries
                entry.FileName = IO.Path.GetFileName(entry.FileName)
                entry.Extract(tempFilePath & "vt", Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            Next
        End Using
    End Sub

    Private Sub dateSelected()
        Dim myDate As clsSECDateFile = cmbDate1.SelectedItem
        ' Text path: each date gets a new clsSECBook. Filling cmbForm1 raises its selection
        ' change, which calls displayFormTXTVT.
        If boolXLS = False Then
            mySECBook = New clsSECBook
            mySECBook.downloadTxtvt(lblStatus1, myDate)
            mySECBook.fillCombo(cmbForm1)
        Else
            Dim localFName As String
            Dim localZip As String
            Dim urlName As String
            ' A file name with a leading backslash is appended after sec_edgar_folder; any other
            ' name goes under "sec_edgar\". Backslashes become forward slashes for the URL, and
            ' forward slashes become backslashes for the local path.
            If myDate.fileName.StartsWith("\") Then
                urlName = strGARRERIAPath & stV & sec_edgar_folder & myDate.fileName
            Else
                urlName = strGARRERIAPath & stV & "sec_edgar\" & myDate.fileName
            End If
            urlName = urlName.Replace("\", "/")
            localFName = tempFilePath & "vt\" & myDate.localFileName
            localFName = localFName.Replace("/", "\")
            ' The remote zip appends ".zip" to the whole name, while the local zip replaces
            ' ".xls". A local abc.xls therefore pairs with a local abc.zip and a remote
            ' abc.xls.zip.
            Dim urlZip As String = urlName & ".zip"
            localZip = localFName.Replace(".xls", ".zip")
            ' There are three levels of cache: the extracted workbook, then the cached zip, then a
            ' fresh download.
            If File.Exists(localFName) Then
                showTheFileXLS(localFName)
            ElseIf File.Exists(localZip) Then
                unzipFile(localZip)
                If File.Exists(localFName) Then
                    showTheFileXLS(localFName)
                End If
            Else
                setlabeltext(lblStatus1, "Downloading file, please wait...", Color.Red, Color.Yellow)
                If downLoadFile(urlZip, localZip, Nothing, Nothing) = False Then
                    setlabeltext(lblStatus1, "This filing is unavailable as yet", Color.Red, Color.Yellow)
                    Exit Sub
                End If
                setlabeltext(lblStatus1, "Processing file, please wait...", Color.Red, Color.White)
                unzipFile(localZip)
                If File.Exists(localFName) Then
                    showTheFileXLS(localFName)
                Else
                    setlabeltext(lblStatus1, "This filing is unavailable as yet", Color.Red, Color.Yellow)
                    Exit Sub
                End If
            End If
        End If

    End Sub
    Private Sub cmbDate1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDate1.SelectedIndexChanged
        ' The wait cursor covers the synchronous download and display that dateSelected runs.
        Me.Cursor = Cursors.WaitCursor
        dateSelected()
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' A workbook with the same file name that is already open in mySECExcel is displayed without
    ''' reopening. Otherwise the file is opened with alerts off. False is returned only when Open
    ''' throws.
    ''' </summary>
    Private Function showFileXLS(ByVal localFileName As String) As Boolean
        If mySECExcel Is Nothing Then
            mySECExcel = New Microsoft.Office.Interop.Excel.Application
        End If
        setlabeltext(lblStatus1, "Processing download, please wait...", Color.Red, Color.Yellow)
        Dim curFileName As String = Path.GetFileName(localFileName)
        For i As Integer = 1 To mySECExcel.Workbooks.Count
            If mySECExcel.Workbooks(i).Name = curFileName Then
                secDisplayBook = mySECExcel.Workbooks(i)
                displayWorkbookXLS()
                Return True
            End If
        Next i
        Try
            mySECExcel.DisplayAlerts = False
            mySECExcel.Workbooks.Open(localFileName)
        Catch ex As Exception
            Return False
        End Try
        For i As Integer = 1 To mySECExcel.Workbooks.Count
            If mySECExcel.Workbooks(i).Name = curFileName Then
                secDisplayBook = mySECExcel.Workbooks(i)
                displayWorkbookXLS()
                Return True
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Adds one cmbForm1 entry per worksheet, labelled by cell A1, or by the sheet name when A1 is
    ''' empty or unreadable. itemData keeps the 1-based sheet index for displayFormXLS. Selecting
    ''' entry 0 triggers the first display.
    ''' </summary>
    Private Sub displayWorkbookXLS()
        If secDisplayBook Is Nothing Then Exit Sub
        Dim i As Integer
        Dim numSheets As Integer = secDisplayBook.Worksheets.Count
        cmbForm1.Items.Clear()
        Dim myboxitem As comboBoxItems
        For i = 1 To numSheets
            myboxitem = New comboBoxItems
            Try
                myboxitem.strItem = secDisplayBook.Worksheets(i).cells(1, 1).value
            Catch ex As Exception
                myboxitem.strItem = ""
            End Try
            If myboxitem.strItem = "" Then myboxitem.strItem = secDisplayBook.Worksheets(i).name
            myboxitem.itemData = i
            cmbForm1.Items.Add(myboxitem)
        Next
        btnViewExcel.Enabled = True
        If cmbForm1.Items.Count > 0 Then cmbForm1.SelectedIndex = 0

    End Sub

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

    Private Sub lblHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHome.Click
        If strGARRERIAPath.ToLower.Contains("primaryhost") Then
            browserRight.Navigate(strGARRERIAPath & stVText)
        Else
            Me.browserRight.Navigate("http://www.primaryhost.example/public/texts/valuationtutor/valuationtutortext/fsatutortext.htm")
        End If
    End Sub

    Private Sub lblPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPrint.Click
        browserRight.ShowPrintDialog()
    End Sub
    Private Sub lblFindRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFindRight.Click
        ' Shortcuts are enabled and the browser focused so that the sent Ctrl+F reaches it.
        ' DoEvents lets the focus change and then the keystroke be processed before shortcuts are
        ' switched off again.
        browserRight.WebBrowserShortcutsEnabled = True
        browserRight.Select()
        System.Windows.Forms.Application.DoEvents()
        SendKeys.Send("^f")
        System.Windows.Forms.Application.DoEvents()
        browserRight.WebBrowserShortcutsEnabled = False

    End Sub


    Private Sub btnViewExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewExcel.Click
        ' In xls mode the Excel window holding the workbook is shown; in text mode the grid is
        ' exported.
        If boolXLS Then
            If secDisplayBook Is Nothing Then Exit Sub
            mySECExcel.Visible = True
        Else
            If mySECBook Is Nothing Then Exit Sub
            exportToExcel()
        End If

    End Sub

    ''' <summary>
    ''' Exports into the first workbook of the shared myExcel instance, not mySECExcel, adding a
    ''' workbook when none exists. The sheet name comes from dg.Tag through convertSheetName. If a
    ''' sheet with that name exists, the user may overwrite it; otherwise a new sheet is added.
    ''' </summary>
    Private Sub exportToExcel()
        If boolDemoVersion Then
            myMsgBox("You cannot export in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            Dim myData As New clsGARRERIAExcel
            Dim mySheet As Worksheet
            Try
                If myExcel Is Nothing Then
                    myExcel = New Microsoft.Office.Interop.Excel.Application
                End If
                If myExcel.Workbooks.Count = 0 Then
                    myExcel.Workbooks.Add()
                End If
                Dim shName As String = dg.Tag
                shName = myData.convertSheetName(shName)
                For Each mySheet In (myExcel.Workbooks.Item(1).Worksheets)
                    If mySheet.Name = shName Then
                        If myMsgBox("The sheet " & shName & " already exists; do you want to overwrite the data?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        exportDataGridViewToExcel(cmbDate1.Text, cmbName1.Text, myData, myExcel, mySheet, dg, False)
                        myData = Nothing
                        mySheet = Nothing
                        Exit Sub

                    End If
                Next mySheet
                mySheet = myExcel.Workbooks.Item(1).Worksheets.Add
                mySheet.Name = shName
                exportDataGridViewToExcel(cmbDate1.Text, cmbName1.Text, myData, myExcel, mySheet, dg, False)
                myData = Nothing
                mySheet = Nothing
            Catch ex As Exception
                ' An error message containing this code gets the busy-Excel hint; any other error
                ' shows its raw message.
                If ex.Message.Contains("80010001") Then
                    myMsgBox("Excel is busy.  Please make sure you are not editing a cell in Excel and that no dialog boxes are open, and try again.  The system error message was: " & ex.Message, MsgBoxStyle.Critical)
                Else
                    myMsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                End If

                myData = Nothing
                mySheet = Nothing
                Exit Sub
            End Try
        Catch ex As Exception
            ' This outer handler only catches failures outside the inner Try, such as constructing
            ' clsGARRERIAExcel, and offers to open the interop download page.
            If myMsgBox("Error creating Excel worksheet.  This functionality requires Excel 2007 or later to be installed on your computer and the Excel PIA Interop Libraries from Microsoft. Would you like to go to the Microsoft download site to obtain these libraries?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            System.Diagnostics.Process.Start("IExplore.exe", "http://www.microsoft.com/downloads/details.aspx?familyid=59DAEBAA-BED4-4282-A28C-B864D8BFA513&displaylang=en")
        End Try
    End Sub
    Private Sub cmbForm1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbForm1.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        ' Routes by boolXLS to the same renderer that dateSelected used for this filing.
        If boolXLS Then
            displayFormXLS()
        Else
            displayFormTXTVT()
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub displayFormTXTVT()
        If mySECBook Is Nothing Then Exit Sub
        mySECBook.displayForm(lblStatus1, cmbForm1, dg)
        tbEdgar.SelectTab(tpNumeric)
        setlabeltext(lblStockViewed, cmbName1.Text & " " & cmbDate1.Text, Color.LightGreen, Color.Black)
        setlabeltext(lblStatus1, "", Color.LightGreen, Color.Black)
        btnViewExcel.Enabled = True
    End Sub
    ''' <summary>
    ''' Copies the sheet range from A1 to the last used column and the last row of column A into dg.
    ''' For example, last row 40 and last column "F" give "A1:F40".
    ''' </summary>
    Private Sub displayFormXLS()
        If secDisplayBook Is Nothing Then Exit Sub
        If cmbForm1.Items Is Nothing Then
            Exit Sub
        End If
        If cmbForm1.Items.Count = 0 Then
            Exit Sub
        End If
        If cmbForm1.SelectedIndex < 0 Then
            Exit Sub
        End If
        setlabeltext(lblStatus1, "Processing, please wait", Color.Red, Color.White)
        Dim myITEM As comboBoxItems = cmbForm1.SelectedItem
        Dim mySheet As Microsoft.Office.Interop.Excel.Worksheet
        Try
            mySheet = secDisplayBook.Worksheets(myITEM.itemData)
        Catch ex As Exception
            setlabeltext(lblStatus1, "Unable to process the filing", Color.Red, Color.Yellow)
            Exit Sub
        End Try

        Dim mess As String = ""
        Dim myMatrix(,) As Object = Nothing
        Dim x As Integer
        Dim stRange, lastColumn As String
        Dim lastRow As Integer = cExcel.getExlLastRow(mySheet, "A")
        lastColumn = cExcel.getExlLastCol(mySheet)
        stRange = "A1:" & lastColumn & lastRow
        If cExcel.getMessageStringMatrixFromExcel(mySheet, stRange, mess, myMatrix, False) = False Then
            setlabeltext(lblStatus1, "Unable to process the filing", Color.Red, Color.Yellow)
            Exit Sub
        End If
        dg.Columns.Clear()
        ' The upper bounds serve as counts because the matrix is read from index 1; matrix cell
        ' (i, x) goes to grid row i-1, column x-1.
        Dim rows As Integer = myMatrix.GetUpperBound(0)
        Dim columns As Integer = myMatrix.GetUpperBound(1)
        For x = 1 To columns
            ' Column headers are Excel column letters and row headers are 1-based numbers, so the
            ' grid mirrors sheet coordinates.
            dg.Columns.Add(x.ToString, cExcel.exlColLetter(x))
        Next
        dg.Rows.Add(rows)
        dg.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)

        For i As Integer = 1 To rows
            dg.Rows(i - 1).HeaderCell.Value = i.ToString
            For x = 1 To columns
                dg(x - 1, i - 1).Value = garreriaCommon.myToString(myMatrix(i, x))
            Next
        Next i
        dg.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)

        tbEdgar.SelectTab(tpNumeric)
        setlabeltext(lblStockViewed, cmbName1.Text & " " & cmbDate1.Text, Color.LightGreen, Color.Black)
        setlabeltext(lblStatus1, "", Color.LightGreen, Color.Black)

    End Sub

    Private Sub CopyAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAllToolStripMenuItem.Click
        datagridCopyAll(dg)
    End Sub

    ''' <summary>
    ''' Input is lowercased and trimmed. Ticker mode tries an exact match first and then a prefix
    ''' match; name mode tries a prefix match only. The first hit in dictionary order becomes the
    ''' combo's SelectedItem, which raises the company change.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If txtFind.Text = "" Then
            setlabeltext(lblStatus1, "Please enter the stock name or ticker to search", Color.Orange, Color.Black)
            Exit Sub
        End If
        Dim tofind As String = Me.txtFind.Text.ToLower.Trim
        If chkTickers.CheckState = CheckState.Checked Then
            ' FIRST TRY TO FIND A TICKER MATCH
            For Each s As clsSECItem In secFileList.Values
                If s.ticker.ToLower = tofind Then
                    cmbName1.SelectedItem = s
                    Exit Sub
                End If
            Next

            For Each s As clsSECItem In secFileList.Values
                If s.ticker.ToLower.StartsWith(tofind) Then
                    cmbName1.SelectedItem = s
                    Exit Sub
                End If
            Next
            myMsgBox("Unable to find a ticker beginning with " & Me.txtFind.Text)
        Else
            For Each s As clsSECItem In secFileList.Values
                If s.secName.ToLower.StartsWith(tofind) Then
                    cmbName1.SelectedItem = s
                    Exit Sub
                End If
            Next
            myMsgBox("Unable to find a stock name beginning with " & Me.txtFind.Text)
        End If

    End Sub

    Private Sub RefreshGARRERIAIndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshGARRERIAIndexToolStripMenuItem.Click
        ' Downloads regardless of the cached file's date, unlike the daily check in
        ' formLoadEvents.
        If downLoadGARRERIAIndex() = False Then
            myMsgBox("Unable to download the GARRERIA Index file.  You must have permissions to download temporary files to use the viewer.")
            Exit Sub
        End If
        processIndexFile(tempFilePath & "vt\" & garreriaIndexTxtvt)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Excel instances are cleaned up first because End stops the process at once, without
        ' raising FormClosing.
        cleanExcelInstances()
        End

    End Sub

    Private Sub HideTextbookToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideTextbookToolStripMenuItem.Click
        splitOuter.Panel2Collapsed = True

    End Sub

    Private Sub RestoreTextbookToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreTextbookToolStripMenuItem.Click
        splitOuter.Panel2Collapsed = False
    End Sub

    ''' <summary>
    ''' The copy keeps this window's size and collapsed-textbook state. Adding it to vList lets
    ''' FormClosing in other viewers hand focus to it.
    ''' </summary>
    Private Sub DuplicateThisWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateThisWindowToolStripMenuItem.Click
        Dim myForm As New frmViewer
        If splitOuter.Panel2Collapsed Then
            myForm.hideTextbook()
        End If
        myForm.Width = Me.Width
        myForm.Height = Me.Height
        vList.Add(myForm)
        myForm.Show()
    End Sub
    Public Sub hideTextbook()
        splitOuter.Panel2Collapsed = True
    End Sub
    Private Sub tbEdgar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbEdgar.SelectedIndexChanged
        ' Only the HTML tab triggers a load. The address is probed first so that an unreachable
        ' filing shows a blank page and a message; DocumentCompleted clears the status.
        If tbEdgar.SelectedTab.Name = tpHTML.Name Then
            setlabeltext(lblStatus1, "Downloading filing, please wait..", Color.LightPink, Color.Black)
            Dim myHTML As clsSECDateFile = cmbDate1.SelectedItem
            If CheckAddress(myHTML.htmlFileName) Then
                browserSEC.Navigate(myHTML.htmlFileName)
            Else
                browserSEC.Navigate("about:blank")
                setlabeltext(lblStatus1, "There was a problem downloading this filing: " & cmbName1.Text & ":" & cmbDate1.Text & ". Please notify support@helpdesk.example.  Thank you", Color.Red, Color.Yellow)
            End If
        End If
    End Sub

    Private Sub browserSEC_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles browserSEC.DocumentCompleted
        setlabeltext(lblStatus1, "", Color.LightGreen, Color.Black)

    End Sub

    Private Sub DeleteTemporaryFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTemporaryFilesToolStripMenuItem.Click
        ' Removes cached workbooks, zips and text files, so the next selection downloads them
        ' again.
        deleteTempFiles("*.xls")
        deleteTempFiles("*.zip")
        deleteTempFiles("*.txtvt")
    End Sub

    Private Sub CopySelectionWithoutHeadersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectionWithoutHeadersToolStripMenuItem.Click
        grdCopySelectionNoHeaders(dg)
    End Sub

    Private Sub CopySelectionWithHeadersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectionWithHeadersToolStripMenuItem.Click
        grdCopySelection(dg)
    End Sub

    Private Sub txtFind_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyUp
        If e.KeyCode = Keys.Enter Then btnSearch.PerformClick()

    End Sub

    Private Sub dg_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellDoubleClick
        transferToCollector()
    End Sub

    Private Sub dg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dg.MouseUp
        ' The menu appears only on a right click over a cell, and the field item is shown only
        ' when fieldSelected is non-empty.
        If noRHS = True Then Exit Sub
        Dim ht As DataGridView.HitTestInfo = dg.HitTest(e.X, e.Y)
        If ht.Type = DataGridViewHitTestType.Cell Then
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                If fieldSelected = "" Then
                    tsMnuFieldSelected.Visible = False
                Else
                    tsMnuFieldSelected.Visible = True
                    tsMnuFieldSelected.Text = "Attach to field: " & fieldSelected
                End If
                ContextMenuStrip1.Show(dg, New System.Drawing.Point(e.X, e.Y))
            End If
        End If

    End Sub

    Public Sub hideMenu()
        MenuStrip1.Visible = False
        ' The split container moves up into the space left by the menu; the resize handler uses
        ' splitOuter.Top, so the height grows to match.
        splitOuter.Top = 3
    End Sub
    Private Sub AlwaysOnTopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlwaysOnTopToolStripMenuItem.Click
        If AlwaysOnTopToolStripMenuItem.CheckState = CheckState.Unchecked Then
            AlwaysOnTopToolStripMenuItem.CheckState = CheckState.Checked
            Me.TopMost = True
        Else
            AlwaysOnTopToolStripMenuItem.CheckState = CheckState.Unchecked
            Me.TopMost = False
        End If

    End Sub
    ''' <summary>
    ''' Each distinct row touched by the selection is copied once, as name, date, first-column
    ''' label, then values from columns whose row 0 or row 1 is non-blank, up to nCollect-3 of them.
    ''' For example, with columns 1 to 5 where column 2 is blank in both header rows, the values
    ''' come from columns 1, 3 and 4. Selected cells are deselected as they are handled.
    ''' </summary>
    Private Sub transferToCollector()
        If noRHS = True Then Exit Sub

        If dg.SelectedCells.Count > 0 Then
            Dim copiedRows As New ArrayList
            Dim rowContents(nCollect - 1) As String
            Dim i, i1, i2 As Integer
            For Each myCell As DataGridViewCell In dg.SelectedCells
                i = myCell.RowIndex
                If Not copiedRows.Contains(i) Then
                    rowContents = New String(nCollect - 1) {}
                    rowContents(0) = cmbName1.Text
                    rowContents(1) = cmbDate1.Text
                    rowContents(2) = myToString(dg(0, i).Value).Trim
                    i2 = 3
                    For i1 = 1 To dg.Columns.Count - 1
                        ' Rows 0 and 1 act as header rows, so spacer columns empty in both are
                        ' skipped.
                        If myToString(dg(i1, 0).Value).Trim <> "" Or myToString(dg(i1, 1).Value).Trim <> "" Then
                            rowContents(i2) = myToString(dg(i1, i).Value).Trim
                            i2 += 1
                            If i2 >= nCollect Then Exit For
                        End If
                    Next i1
                    dgCollect.Rows.Add(rowContents)
                    copiedRows.Add(i)
                End If
                myCell.Selected = False
            Next myCell
            TabControl1.SelectedTab = tbCollector
            setlabeltext(lblStatus1, "Transfer Complete", Color.LightCyan, Color.Black)
        Else
            setlabeltext(lblStatus1, "No cells have been selected for the transfer.", Color.LightCyan, Color.Black)
        End If

    End Sub
    Private Sub TransferToCollectorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferToCollectorToolStripMenuItem.Click
        transferToCollector()
    End Sub

    Private Sub btnColRowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColRowUp.Click
        If Not dgCollect.CurrentCell Is Nothing Then
            ' Up moves only when the row is not the first, so MoveRow never inserts at -1.
            If dgCollect.CurrentCell.RowIndex > 0 Then
                MoveRow(-1)
            End If
        End If
    End Sub

    Private Sub btnColRowDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColRowDown.Click
        If Not dgCollect.CurrentCell Is Nothing Then
            ' Down moves only when the row is not the last.
            If dgCollect.CurrentCell.RowIndex < dgCollect.Rows.Count - 1 Then
                MoveRow(1)
            End If
        End If

    End Sub

    Private Sub btnColCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColCopy.Click
        ' Copies the whole collector without headers; the status confirms only when text actually
        ' reached the clipboard.
        grdCopyAll(dgCollect, DataGridViewClipboardCopyMode.EnableWithoutHeaderText)
        If Clipboard.ContainsText Then setlabeltext(lblStatus1, "Contents copied", Color.LightGreen, Color.Black)
    End Sub

    Private Sub btnColClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColClear.Click
        If myMsgBox("This will delete all the data that has been copied.  Are you sure you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        setdgCollect()
    End Sub

    Private Sub btnColAutofit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColAutofit.Click
        dgCollect.AutoResizeColumns()
    End Sub

    Private Sub btnColDelRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColDelRow.Click
        Try
            If dgCollect.CurrentCell Is Nothing Then Exit Sub
            If dgCollect.SelectedCells.Count = 0 Then Exit Sub
            Dim selectedRow As DataGridViewRow = dgCollect.CurrentRow
            dgCollect.Rows.Remove(selectedRow)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub UseAlternateServerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseAlternateServerToolStripMenuItem.Click
        ' Toggles between the primary and alternate servers. The "public/modules/" prefix of stV
        ' is removed for the alternate and prepended again for the primary, and the menu text
        ' names the next target. Later downloads and the Home link use the new path.
        If strGARRERIAPath.ToLower.Contains("primaryhost") Then
            strGARRERIAPath = "http://www.alternatehost.example/"
            stV = stV.Replace("public/modules/", "")
            UseAlternateServerToolStripMenuItem.Text = "Use Alternate Server 2"
        Else
            strGARRERIAPath = "http://www.primaryhost.example/"
            stV = "public/modules/" & stV
            UseAlternateServerToolStripMenuItem.Text = "Use Alternate Server 1"
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        showAboutVT()
    End Sub
End Class
