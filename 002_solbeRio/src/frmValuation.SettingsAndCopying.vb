' Saves and restores the form's splitter positions and bold-font choice, checks for Excel and an
' internet connection, and copies grid or securities data to the clipboard as tab-separated text.
' calculateForAll is the main batch routine. It moves cmbSecurity through each selected stock and
' calls calculate for each one. After each call it reads the rows of dgData and builds one row per
' stock in frmSecurity.dg1. recalcAll wraps that run with the stop button and the boolStopCalcAll
' flag, which the loop checks between stocks. acceptSelections and openSavedDataset fill
' cmbSecurity, which calculateForAll later walks.
Imports System.Text
Imports System.io

Partial Public Class frmValuation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lblModel shows this exact text while the model choice is unfinished, and isModelSelected and
    ''' calculateForAll both compare against it.
    ''' </summary>
    Private Const strIncomplete As String = "Selections not complete"
    ''' <summary>
    ''' Cleared by recalcAll before and after each run; calculateForAll checks it after each
    ''' DoEvents, so anything that sets it True while events are pumped ends the batch early.
    ''' </summary>
    Private boolStopCalcAll As Boolean
    ''' <summary>
    ''' Only cleared in this code, in tvSupport_AfterSelect.
    ''' </summary>
    Private boolExcelOverride As Boolean
    ''' <summary>
    ''' Set True once openSavedDataset has finished loading and initialising a file.
    ''' </summary>
    Private boolOpenedDataset As Boolean

    ''' <summary>
    ''' Each splitter is stored as a fraction of its container's size, so restoreSettings can
    ''' rescale it to a different window; a distance of 330 in a width of 1000 is saved as 0.33.
    ''' </summary>
    Private Sub saveSettings()
        Dim s As clsSettings = MySettings
        ' A zero-size container is skipped so no division by zero is stored, and the previously
        ' saved fraction is kept.
        If Me.splitUpDown.Height > 0 Then
            s.SplitUpDown = Me.splitUpDown.SplitterDistance / Me.splitUpDown.Height
        End If
        If Me.splitTop.Width > 0 Then
            s.SplitTop = Me.splitTop.SplitterDistance / Me.splitTop.Width
        End If
        If Me.SplitContainer1.Width > 0 Then
            s.Split1 = Me.SplitContainer1.SplitterDistance / Me.SplitContainer1.Width
        End If
        If Me.splitTextbook.Width > 0 Then
            s.Split3 = Me.splitTextbook.SplitterDistance / Me.splitTextbook.Width
        End If
        If Me.splitBottom.Width > 0 Then
            s.Split2 = Me.splitBottom.SplitterDistance / Me.splitBottom.Width
        End If
        s.FontBold = Me.BoldFontToolStripMenuItem.Checked
        s.save()
        s = Nothing
    End Sub
    ''' <summary>
    ''' Excel counts as present when the excel.application key opens under the classes root; its
    ''' absence only adds a warning. Any exception during either check is swallowed, and the status
    ''' shows whatever was collected before it.
    ''' </summary>
    Private Sub checkExcelAndInternet()
        'after opening the software, check if Excel is installed on the system
        Dim strStatus As String = ""
        Try
            setlabeltext(lblStatus, "Detecting Excel, please wait...", Color.Red, Color.Yellow)
            Dim RegKey As Microsoft.Win32.RegistryKey
            RegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("excel.application")

            If RegKey Is Nothing Then
                strStatus = "Warning: Excel Not Detected"
            Else
                RegKey.Close()
            End If

            setlabeltext(lblStatus, "Testing Internet Connection, please wait ...", Color.Red, Color.Yellow)
            frmMessage.Label1.Refresh()
            If isInternetConnected() = False Then
                ' The internet warning goes on its own line only when an Excel warning is already
                ' there.
                If strStatus = "" Then
                    strStatus &= " Internet not detected"
                Else
                    strStatus &= Environment.NewLine & "Warning: Internet not detected"
                End If
            End If

        Catch ex As Exception

        End Try
        ' Runs after the Try block, so the message form is hidden even when a check threw.
        frmMessage.Hide()
        ' An empty status means both checks passed.
        If strStatus <> "" Then
            setlabeltext(Me.lblStatus, strStatus, Color.LightGreen, Color.Black)
        Else
            setlabeltext(Me.lblStatus, "Excel detected, Internet detected" & Environment.NewLine & "Ready", Color.LightGreen, Color.Black)
        End If
    End Sub
    ''' <summary>
    ''' Uses fixed fractions of the current size; with a container height of 800, splitUpDown gets a
    ''' distance of 440.
    ''' </summary>
    Private Sub restoreDefaults()
        Me.splitUpDown.SplitterDistance = Me.splitUpDown.Height * 0.55
        Me.splitTop.SplitterDistance = Me.splitTop.Width * 0.33
        Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.Width * 0.6
        Me.splitTextbook.SplitterDistance = Me.splitTextbook.Width * 0.3
        Me.splitBottom.SplitterDistance = Me.splitBottom.Width * 0.15
        Me.BoldFontToolStripMenuItem.Checked = True
        setFontBold(True)
    End Sub
    ''' <summary>
    ''' Reverses saveSettings: the stored fractions are read back and multiplied by each container's
    ''' current size.
    ''' </summary>
    Private Sub restoreSettings()
        Dim s As clsSettings = MySettings
        s.read()
        Me.splitUpDown.SplitterDistance = Me.splitUpDown.Height * s.SplitUpDown
        Me.splitTop.SplitterDistance = Me.splitTop.Width * s.SplitTop
        Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.Width * s.Split1
        Me.splitTextbook.SplitterDistance = Me.splitTextbook.Width * s.Split3
        Me.splitBottom.SplitterDistance = Me.splitBottom.Width * s.Split2
        If s.FontBold Then
            Me.BoldFontToolStripMenuItem.Checked = True
            Me.setFontBold(True)
        Else
            Me.BoldFontToolStripMenuItem.Checked = False
            Me.setFontBold(False)
        End If
        ' The stored view flags choose the layout; when ViewInfo is off, showBottomViewers is
        ' called, and when ViewText is off, replaceTextWithViewer is called.
        If Not s.ViewInfo Then
            Me.showBottomViewers()
        End If
        If Not s.ViewText Then
            Me.replaceTextWithViewer()
        End If
        s = Nothing
    End Sub
    Private Sub splitTop_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitTop.SplitterMoved
        Me.resizeAll()
    End Sub
    ''' <summary>
    ''' Requests the quote CSV for the symbol with the single l1 field and reads the whole response
    ''' as text. It returns -999 when the text is not numeric or when any step throws, including
    ''' network failures.
    ''' </summary>
    Private Function getYahooQuote(ByVal symbol As String) As Single
        'see also: http://stackoverflow.com/questions/17051179/need-to-get-current-stock-price-in-vb-net

        Try
            Dim yahooQuoteUri As String = "http://quote.yahoo.com/d/quotes.csv?s=" & symbol & "&f=l1"
            Dim request As Net.WebRequest = Net.WebRequest.Create(yahooQuoteUri)
            Dim response As Net.WebResponse = request.GetResponse()
            Dim strContents As String
            Using reader As New IO.StreamReader(response.GetResponseStream())
                strContents = reader.ReadToEnd()
                reader.Close()
            End Using
            ' Trimming removes the trailing line break so IsNumeric and the conversion see only
            ' the number.
            If IsNumeric(strContents.Trim) Then
                Return myToSingle(strContents.Trim)
            Else
                Return -999
            End If
        Catch ex As Exception

        End Try
        Return -999
    End Function
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        Me.resizeAll()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Excel cleanup must come first because End stops the process at once, without the usual
        ' form closing events.
        cleanExcelInstances()
        End
    End Sub
    Private Sub CopySelectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectionToolStripMenuItem.Click
        If boolDemoVersion Then
            setlabeltext(Me.lblStatus, "You cannot copy in the demo/evaluation versions", Color.Red, Color.Yellow)
            Exit Sub
        End If
        grdCopySelection(DataGridView1)
        setlabeltext(Me.lblStatus, "Copy complete", Color.Navy, Color.White)
    End Sub

    Private Sub CopyAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAllToolStripMenuItem.Click
        If boolDemoVersion Then
            setlabeltext(Me.lblStatus, "You cannot copy in the demo/evaluation versions", Color.Red, Color.Yellow)
            Exit Sub
        End If
        ' The clipboard text includes the column header row as well as the cells.
        grdCopyAll(DataGridView1, DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText)
        setlabeltext(Me.lblStatus, "Copy complete", Color.Navy, Color.White)
    End Sub
    Private Sub CopyFieldNamesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyFieldNamesToolStripMenuItem.Click
        If boolDemoVersion Then
            setlabeltext(Me.lblStatus, "You cannot copy field names in the demo/evaluation versions", Color.Red, Color.Yellow)
            Exit Sub
        End If
        ' Builds a single header line: four fixed descriptive columns, then every field name from
        ' a new clsSecurity. Each name is followed by a tab, so the line ends with one.
        Dim sec As clsSecurity = New clsSecurity
        Dim strb As StringBuilder = New StringBuilder
        Dim strName As String
        strb.Append("Stock Name")
        strb.Append(Chr(9))
        strb.Append("Sector")
        strb.Append(Chr(9))
        strb.Append("Industry")
        strb.Append(Chr(9))
        strb.Append("SIC Code")
        strb.append(chr(9))
        For Each strName In sec.getFieldList
            strb.Append(strName)
            strb.Append(Chr(9))
        Next
        Clipboard.Clear()
        Clipboard.SetText(strb.ToString)
        strb = Nothing
        setlabeltext(Me.lblStatus, "Copy complete", Color.Navy, Color.White)
    End Sub
    ''' <summary>
    ''' Puts the whole loaded dataset on the clipboard as tab-separated rows, ready to paste into a
    ''' spreadsheet. It returns quietly when security is missing or empty.
    ''' </summary>
    Private Sub PasteDatasetIntoExcel()
        Dim sec As clsSecurity
        If security Is Nothing Then
            Exit Sub
        Else
            If security.Count = 0 Then
                Exit Sub
            End If
        End If
        Dim strName As String
        Dim singleValue As Single
        Dim strb As System.Text.StringBuilder = New System.Text.StringBuilder
        strb.Append("Stock Name")
        strb.Append(Chr(9))
        strb.Append("Sector")
        strb.Append(Chr(9))
        strb.Append("Industry")
        strb.Append(Chr(9))
        strb.Append("SIC Code")
        strb.Append(Chr(9))
        ' One clsSecurity is used only for its field list, so the header and every data row follow
        ' the same field order.
        Dim secTest As New clsSecurity
        For Each strName In secTest.getFieldList
            strb.Append(strName)
            strb.Append(Chr(9))
        Next
        strb.Append(Environment.NewLine)
        For Each sec In security.Values
            strb.Append(sec.secName)
            strb.Append(Chr(9))
            strb.Append(sec.sectorName)
            strb.Append(Chr(9))
            strb.Append(sec.industryName)
            strb.Append(Chr(9))
            strb.Append(sec.SICCode)
            strb.Append(Chr(9))
            For Each strName In secTest.getFieldList
                singleValue = sec.getValue(strName)
                ' Each value is written with four decimals, so 2.5 becomes 2.5000.
                strb.Append(FormatNumber(singleValue, 4))
                strb.Append(Chr(9))
            Next
            strb.Append(Environment.NewLine)
        Next
        Clipboard.Clear()
        Clipboard.SetText(strb.ToString)
        strb = Nothing
        setlabeltext(Me.lblStatus, "Paste complete", Color.Navy, Color.White)
    End Sub
    Public Function isModelSelected() As Boolean
        If Me.lblModel.Text = strIncomplete Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs calculate for every stock listed in cmbSecurity and collects each result into
    ''' frmSecurity.dg1. It needs loaded securities, at least one listed stock and a completed model
    ''' choice, and returns without effect otherwise.
    ''' </summary>
    Private Sub calculateForAll()
        If security Is Nothing Then
            Exit Sub
        Else
            If security.Count = 0 Then
                Exit Sub
            End If
        End If
        If cmbSecurity.Items.Count = 0 Then
            setlabeltext(Me.lblStatus, "No stocks have been selected", Color.Red, Color.White)
            Exit Sub
        End If
        'make sure model is selected
        If Me.lblModel.Text = strIncomplete Then
            setlabeltext(Me.lblStatus, CStr(Me.lblModel.Tag), Color.OrangeRed, Color.White)
            Exit Sub
        End If

        ' The user's current stock is remembered so it can be selected and recalculated at the
        ' end.
        Dim intPreviousStock As Integer = cmbSecurity.SelectedIndex
        Me.Cursor = Cursors.WaitCursor
        ' The window title is the selected tree path, with backslashes replaced by semicolons.
        frmSecurity.Text = TreeView1.SelectedNode.FullPath.Replace("\", ";")
        ' The first stock is calculated once with boolCalcAll off, so dgData holds the rows that
        ' the column headers below are built from; the flag is then turned on for the batch.
        boolCalcAll = False
        cmbSecurity.SelectedIndex = 0
        calculate()
        boolCalcAll = True

        Dim dgr As DataGridViewRow
        Dim dgr1 As List(Of DataGridViewRow)
        Dim i As Integer
        Dim j As Integer
        ' Each row of dgData becomes one column of dg1, so this row count is the number of value
        ' columns.
        Dim numCols As Integer = dgData.rows.Count


        Dim boolerror As Boolean = False
        Dim aString As String
        Dim addButton As Boolean = False
        Dim testValue As Double
        Dim ex As Exception

        ' Builds dg1's columns: four descriptive ones tagged nonvalue, then one per dgData row. A
        ' row's column is tagged value only when it is not one of the two date rows and its second
        ' cell is not blank.
        With frmSecurity.dg1
            .Columns.Clear()
            .DataSource = Nothing
            .Columns.Add("Stock Name", "Stock Name")
            .Columns.Add("Sector", "Sector")
            .Columns.Add("Industry", "Industry")
            .Columns.Add("SIC Code", "SIC Code")
            .Columns(0).Tag = "nonvalue"
            .Columns(1).Tag = "nonvalue"
            .Columns(2).Tag = "nonvalue"
            .Columns(3).Tag = "nonvalue"
            For j = 0 To numCols - 1
                .Columns.Add(dgData.rows(j).cells(0).value, dgData.rows(j).cells(0).value)
                If .Columns(.ColumnCount - 1).HeaderText = "Period Ending" Then
                    .Columns(.ColumnCount - 1).Tag = "nonvalue"
                ElseIf .Columns(.ColumnCount - 1).HeaderText = "SEC Filing Date" Then
                    .Columns(.ColumnCount - 1).Tag = "nonvalue"
                ElseIf dgData.rows(j).cells(1).value.ToString.Trim <> "" Then
                    .Columns(.ColumnCount - 1).Tag = "value"
                Else
                    .Columns(.ColumnCount - 1).Tag = "nonvalue"
                End If
            Next j
        End With

        Dim intCalcAll As Integer
        Dim intNumCalcs As Integer
        Const intDemoLimit As Integer = 5 'number of records for calculate-all

        If boolDemoVersion Then
            setlabeltext(Me.lblStatus, "Calculate All is limited to five stocks in the demo version", Color.Maroon, Color.White)
            ' intCalcAll is the last index processed, inclusive; with 20 stocks it is 19, and in
            ' the demo it is capped at intDemoLimit.
            intCalcAll = cmbSecurity.Items.Count - 1
            If intCalcAll > intDemoLimit Then
                intCalcAll = intDemoLimit
            End If
        Else
            intCalcAll = cmbSecurity.Items.Count - 1
        End If
        dgr1 = New List(Of DataGridViewRow)
        For i = 0 To intCalcAll
            ' Pumps pending UI events so the status label repaints and a stop request can be
            ' handled before the next stock.
            System.Windows.Forms.Application.DoEvents()
            If boolStopCalcAll Then Exit For
            ' Changing the selection and then calling calculate refreshes dgData for stock i.
            cmbSecurity.SelectedIndex = i
            calculate()
            'store in data grid
            dgr = New DataGridViewRow
            dgr.CreateCells(frmSecurity.dg1)
            'get security name
            dgr.Cells(0).Value = cmbSecurity.Text
            ' The combo text is used as the key into security.
            dgr.Cells(1).Value = security(cmbSecurity.Text).sectorName
            dgr.Cells(2).Value = security(cmbSecurity.Text).industryName
            dgr.Cells(3).Value = security(cmbSecurity.Text).SICCode

            ' Row j of dgData fills cell j+4 because of the four descriptive columns. The
            ' row-count check covers a stock whose calculation produced fewer rows than the first
            ' one.
            For j = 0 To numCols - 1
                If dgData.rows.Count > j Then
                    Try
                        ' The two date rows are copied unchanged and numeric values are copied as
                        ' shown. NaN results, text that does not parse and any exception while
                        ' reading a cell all become N/A.
                        If dgData.rows(j).cells(0).value = "Period Ending" Then
                            dgr.Cells(j + 4).Value = dgData.rows(j).cells(1).value
                        ElseIf dgData.rows(j).cells(0).value = "SEC Filing Date" Then
                            dgr.Cells(j + 4).Value = dgData.rows(j).cells(1).value
                        ElseIf Double.TryParse(dgData.rows(j).cells(1).value, testValue) Then
                            'test for NAN
                            If testValue.ToString = "NaN" Then
                                dgr.Cells(j + 4).Value = "N/A"
                            Else
                                dgr.Cells(j + 4).Value = dgData.rows(j).cells(1).value
                            End If
                        Else
                            dgr.Cells(j + 4).Value = "N/A"
                        End If
                    Catch ex
                        dgr.Cells(j + 4).Value = "N/A"
                    End Try
                End If
            Next j

            dgr1.Add(dgr)
            ' Progress is reported on every 25th stock; at i = 50 of 200 stocks the label shows
            ' 25.00%.
            If i Mod 25 = 0 Then
                setlabeltext(Me.lblStatus, FormatNumber((i * 100) / cmbSecurity.Items.Count, 2) & "%", Color.LightGreen, Color.Black)
            End If
        Next
        ' Rows are collected in a list during the loop and added to the grid only after it ends.
        For i = 0 To dgr1.Count - 1
            frmSecurity.dg1.Rows.Add(dgr1(i))
        Next
        setlabeltext(Me.lblStatus, "Calculation complete", Color.LightGreen, Color.Black)


        frmSecurity.dg1.AutoResizeColumns()
        ' Freezing the name column keeps each stock's name visible while scrolling across the many
        ' value columns.
        frmSecurity.dg1.Columns(0).Frozen = True
        Me.Cursor = Cursors.Arrow
        frmSecurity.plotSettings()
        If frmSecurity.Visible = False Then
            frmSecurity.Show(Me)
        End If
        If frmSecurity.WindowState = FormWindowState.Minimized Then
            frmSecurity.WindowState = FormWindowState.Normal
        End If
        frmSecurity.BringToFront()
        ' The batch flag is cleared before the previous stock is reselected, and the calculate
        ' click then recalculates that stock so the main view matches it.
        boolCalcAll = False
        cmbSecurity.SelectedIndex = intPreviousStock
        Me.cmdCalculate.PerformClick()
    End Sub
    Private Sub openSavedDataset()
        If boolDemoVersion Then
            myMsgBox("You cannot open a saved dataset in the demo version")
            Exit Sub
        End If
        Dim strFileContents As String
        Dim ofd As OpenFileDialog = New OpenFileDialog
        With ofd
            .DefaultExt = ".txt"
            .Filter = "Valuation Tutor Files (*.txtvt)|*.txtvt|All files|*.*"
            .Title = "Open File"
            .FileName = ""
        End With
        ' Cancelling the dialog leaves everything unchanged.
        If ofd.ShowDialog = DialogResult.Cancel Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        setlabeltext(Me.lblStatus, "Reading File", Color.LightGreen, Color.Black)
        ' The whole file is read into strFileContents and passed to processDataContents as text.
        Dim tr As TextReader = File.OpenText(ofd.FileName)
        strFileContents = tr.ReadToEnd
        tr.Close()

        setlabeltext(Me.lblStatus, "Processing File, please wait", Color.LightGreen, Color.Black)
        ' processDataContents parses the text. The stock list is then resized and set to its first
        ' entry before initializeLists runs.
        processDataContents(strFileContents)
        autoSizeComboBox(cmbSecurity)
        cmbSecurity.SelectedIndex = 0

        setlabeltext(Me.lblStatus, "Initializing stocks", Color.LightGreen, Color.Black)
        initializeLists()
        boolOpenedDataset = True

        setlabeltext(Me.lblStatus, "Data read in from " & ofd.FileName, Color.LightGreen, Color.Black)
        Me.Cursor = Cursors.Arrow
    End Sub
    Private Sub showValTutHelp()
        Me.browserRight.Visible = True
        Me.browserRight.ScrollBarsEnabled = True
        ' strGARRERIAPath is used only when it contains "coursehost" in any letter case; otherwise
        ' the fixed page is shown.
        If strGARRERIAPath.ToLower.Contains("coursehost") Then
            Me.browserRight.Navigate(strGARRERIAPath & stVText)
        Else
            Me.browserRight.Navigate("http://www.coursehost.example/public/texts/valuationtutor/valuationtutortext/fsatutortext.htm")
        End If
        ' Browser shortcuts and the context menu are turned off after navigation starts.
        Me.browserRight.WebBrowserShortcutsEnabled = False
        Me.browserRight.IsWebBrowserContextMenuEnabled = False
    End Sub
    Private Sub ValuationTutorGuideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuideToValuationTutorToolStripMenuItem.Click
        showValTutHelp()
    End Sub

    Private Sub AboutValuationTutorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutValuationTutorToolStripMenuItem.Click
        showAboutVT()
    End Sub


    ''' <summary>
    ''' Stretches splitUpDown over the client area below the menu strip with small margins, then
    ''' resizeAll lays out the inner panes.
    ''' </summary>
    Private Sub frmValuation_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        With Me.splitUpDown
            .Left = 0
            .Width = Me.ClientRectangle.Width - 5
            .Top = Me.MenuStrip1.Top + Me.MenuStrip1.Height + 1
            .Height = Me.ClientRectangle.Height - Me.splitUpDown.Top - 1
        End With
        resizeAll()
    End Sub

    Private Sub btnSubset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubset.Click
        ' boolAccept is reset before the subset form is shown, and setView is called after Show.
        frmSubset.boolAccept = False
        frmSubset.Show()
        frmSubset.setView()
        frmSubset.BringToFront()
    End Sub
    ''' <summary>
    ''' Rebuilds cmbSecurity from the securities flagged as selected, in the order of
    ''' security.Values. The first one is selected, and when none are flagged the list stays empty
    ''' with nothing selected.
    ''' </summary>
    Public Sub acceptSelections()
        Me.cmbSecurity.Items.Clear()
        Dim sec As clsSecurity
        For Each sec In security.Values
            If sec.stockSelected Then
                Me.cmbSecurity.Items.Add(sec.secName)
            End If
        Next
        If Me.cmbSecurity.Items.Count > 0 Then
            Me.cmbSecurity.SelectedIndex = 0
        End If
    End Sub
    Private Sub btnCalculateAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculateAll.Click
        ' The Calculate All button passes True, so errors from this path never show a message box.
        If Not isModelSelected() Then
            setlabeltext(Me.lblStatus, "Please complete the selections first", Color.OrangeRed, Color.White)
            Exit Sub
        End If

        recalcAll(True)
    End Sub
    ''' <summary>
    ''' Shows the stop button and clears the stop flag before the batch runs. The reset that follows
    ''' the Try block runs even when calculateForAll throws; boolSilent only controls whether the
    ''' error message is shown.
    ''' </summary>
    Public Sub recalcAll(ByVal boolSilent As Boolean)
        Me.Cursor = Cursors.WaitCursor
        Try
            boolStopCalcAll = False
            btnStopCalcAll.Visible = True
            ' Refresh forces the button to paint before the long run takes over the UI thread.
            btnStopCalcAll.Refresh()
            calculateForAll()
        Catch ex As Exception
            If Not boolSilent Then
                myMsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
            End If
        End Try
        boolStopCalcAll = False
        btnStopCalcAll.Visible = False
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub splitTextbook_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitTextbook.SplitterMoved
        Me.resizeAll()
    End Sub

    Private Sub splitBottom_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splitBottom.SplitterMoved
        Me.resizeAll()
    End Sub
    ''' <summary>
    ''' A support node's Tag holds the address to open; nodes with an empty Tag do nothing.
    ''' Navigation is skipped when the browser already shows that address, and it is attempted
    ''' anyway if the comparison throws.
    ''' </summary>
    Private Sub tvSupport_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvSupport.AfterSelect
        If tvSupport.SelectedNode Is Nothing Then
        ElseIf tvSupport.SelectedNode.Tag <> "" Then
            boolExcelOverride = False
            Try 'MUST encapsulate the following around a sub
                If Not browserTips.Url Is Nothing Then
                    If browserTips.Url.ToString <> (tvSupport.SelectedNode.Tag) Then
                        browserTips.Navigate(tvSupport.SelectedNode.Tag)
                    End If
                Else
                    browserTips.Navigate(tvSupport.SelectedNode.Tag)
                End If
            Catch ex As Exception
                browserTips.Navigate(tvSupport.SelectedNode.Tag)
            End Try
        End If
    End Sub
    Private Sub cmbDataSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDataSet.SelectedIndexChanged
        ' A Tag of -1 switches this handler off. Index 1 starts a download, index 2 opens a saved
        ' file, and any other index does nothing.
        If Me.cmbDataSet.Tag = "-1" Then Exit Sub
        If Me.cmbDataSet.SelectedIndex = 1 Then
            downloadDataMenu()
        ElseIf Me.cmbDataSet.SelectedIndex = 2 Then
            openSavedDataset()
        End If
    End Sub
End Class
