' Downloads monthly interest-rate and equity-index series, shows them in a grid and a line chart,
' and computes summary statistics and principal components over a chosen date range. Each category
' is a clsGARRERIAHashList of itemData entries built when the form loads. Choosing a category
' points cHash at one list, and the plot, statistics and PCA handlers all work through cHash. A
' series is fetched the first time it is plotted, by getCMTData or getYahooData according to its
' site tag, then parsed into 1-based strDates and values arrays and flagged boolHaveData so later
' calls reuse it. The cmbStart and cmbEnd combos carry array indices taken from one series, and
' statistics and PCA refuse series that have not been downloaded yet. Grid contents can be copied,
' exported to an Excel sheet named from dg1.Tag, or replaced by tab-separated series pasted from
' the clipboard.
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.IO
Imports System.Text
Public Class frmUSHistory

    ''' <summary>
    ''' Site tags stored in itemData.website; plotOneSeries and plotAllSeries switch on them to
    ''' choose the text-file download or the CSV download.
    ''' </summary>
    Private Const cYahoo As String = "Yahoo"
    Private Const cFRB As String = "FRB"

    ''' <summary>
    ''' Category captions; cmbDataType_SelectedIndexChanged compares the selected combo text with
    ''' these to decide which hash list becomes cHash, so changing a caption here also changes what
    ''' it matches.
    ''' </summary>
    Private Const cUSEquityIndex As String = "Historical US Equity Indexes"
    Private Const cCMTRates As String = "Historical US Treasury Rates"
    Private Const cIntEquityIndex As String = "Historical Global Equity Indexes"
    Private Const cSwapRates As String = "Historical USD Swap Rates"
    Private Const cEuroDeposit As String = "Historical Euro$ Deposit Rates"
    Private Const cCorpYield As String = "Historical Corporate Bond Yields"
    Private Const cTIPRates As String = "Historical Treasury Inflation Protected Rates"
    Private Const cCurrentCurves As String = "Current US Interest Rates"

    ''' <summary>
    ''' Keys of currentCurves; the same strings are passed to parseCurrentData as curveType to
    ''' choose which section of the downloaded text is read.
    ''' </summary>
    Private Const cCurrentCMT As String = "Treasury Rates"
    Private Const cCurrentTIPS As String = "Treasury Inflation Protected Rates"
    Private Const cCurrentCorp As String = "Corporate Bond Yields"

    ''' <summary>
    ''' One hash list per category, keyed by the display names that appear in cmbDataItems; built
    ''' once in the Load handler and kept for the form's lifetime, so downloaded data stays cached
    ''' in their items.
    ''' </summary>
    Private EuroDepositNames As clsGARRERIAHashList
    Private CorpYieldNames As clsGARRERIAHashList
    Private TIPSNames As clsGARRERIAHashList
    Private SwapRateNames As clsGARRERIAHashList

    Private CMTNames As clsGARRERIAHashList
    Private USIndexNames As clsGARRERIAHashList
    Private IntEquityIndexNames As clsGARRERIAHashList
    Private currentCurves As clsGARRERIAHashList


    Private Const cMyData As String = "My Data Series"
    ''' <summary>
    ''' Series pasted from the clipboard by pasteMyData; stays Nothing until a paste succeeds.
    ''' </summary>
    Private myData As clsGARRERIAHashList

    ''' <summary>
    ''' The list for the selected category, swapped by cmbDataType_SelectedIndexChanged; the
    ''' download, plot, statistics and PCA routines all read through it, and several of them return
    ''' early while it is Nothing.
    ''' </summary>
    Private cHash As clsGARRERIAHashList
    Private cDraw As New clsDraw
    ''' <summary>
    ''' Key of the series whose dates fill cmbStart and cmbEnd in setStartEnd; reset to the first
    ''' key on each category change and to the plotted key after a fresh single-series download.
    ''' </summary>
    Private strFirstItem As String

    Private Sub showDisclaimer()
        garreriaCommon.myMsgBox("This module is designed to work with www.federalreserve.gov.  Contoso Analytics does not endorse any misuse of data, and requires the user to have all appropriate permissions for any use of any data gathered using GARRERIA software. Use of this software implies acceptance of all responsibility for the gathering and use of data.")
    End Sub
    ''' <summary>
    ''' Plots one series: downloads it on demand, writes every date and value into the grid, and
    ''' draws only the part between the start and end combos, with the y axis scaled to the minimum
    ''' and maximum inside that range. Returns the series colour, or Gray when the download fails,
    ''' and cmdPlotData shows that colour on the status label.
    ''' </summary>
    Private Function plotOneSeries(ByVal sNames As clsGARRERIAHashList, ByVal strKey As String) As System.Drawing.Color
        Dim yMin As Single = 1000000.0#
        Dim yMax As Single = -1000000.0#

        Dim cItem As itemData
        Dim i As Integer
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim icount As Integer
        Dim cMbx As comboBoxItems

        Dim cScale As New drawScale
        cScale.yMin = 1000000.0#
        cScale.yMax = -1000000.0#

        cItem = Nothing
        cItem = sNames.item(strKey)

        ' Not yet downloaded: the site tag chooses the fetch routine, and an item with any other
        ' tag passes through without a download.
        If Not cItem.boolHaveData Then
            Select Case cItem.website
                Case cFRB
                    If Not getCMTData(strKey) Then
                        Return System.Drawing.Color.Gray
                    End If
                Case cYahoo
                    If Not getYahooData(strKey) Then
                        Return System.Drawing.Color.Gray
                    End If
            End Select
            ' After the first download of this series its own dates are the ones certain to exist,
            ' so the range combos are rebuilt from it.
            strFirstItem = strKey
            setStartEnd()
        End If

        dg1.Columns.Clear()
        dg1.Columns.Add("coldate", cmbDataItems.Text)
        dg1.Columns.Add(strKey, strKey)
        icount = cItem.strDates.GetUpperBound(0)

        ' Arrays are 1-based with slot 0 unused, so icount rows hold indices 1 to icount at grid
        ' row i - 1.
        dg1.Rows.Add(icount)
        iStart = 1
        iEnd = icount
        ' The combo items carry array indices, not dates, and the indices may come from a
        ' different, longer series, so the end is clamped: with 120 points and an end item holding
        ' 130, iEnd becomes 120.
        cMbx = cmbStart.SelectedItem
        If Not cMbx Is Nothing Then
            iStart = cMbx.itemData
            If iStart < 1 Then iStart = 1
            cMbx = cmbEnd.SelectedItem
            iEnd = cMbx.itemData
            If (iEnd > icount) Then iEnd = icount
        End If

        For i = 1 To icount
            If cItem.strDates(i) <> "" Then
                dg1.Item(0, i - 1).Value = cItem.strDates(i)
                dg1.Item(1, i - 1).Value = FormatNumber(cItem.values(i), 2)
                ' The grid receives every point, but only points inside the chosen range move the
                ' y scale, so the chart uses its full height for the visible part.
                If (i >= iStart And i <= iEnd) Then
                    If cItem.values(i) < cScale.yMin Then
                        cScale.yMin = cItem.values(i)
                    End If
                    If cItem.values(i) > cScale.yMax Then
                        cScale.yMax = cItem.values(i)
                    End If
                End If
            End If
        Next i

        dg1.Columns.Item(1).HeaderCell.Style.BackColor = cItem.clr
        dg1.AutoResizeColumns()

        cScale.xMax = iEnd
        cScale.xMin = 1.0#
        Call cDraw.drawLineGraph(pBox, cItem.clr, _
            cItem.values, cScale, iStart, iEnd, True, 0, 0, 2)

        ' These four text boxes are read back by pBox_MouseMove to turn mouse positions into date
        ' and value labels.
        txtXLeft.Text = cItem.strDates(iStart)
        txtXRight.Text = cItem.strDates(iEnd)
        txtYTop.Text = FormatNumber(cScale.yMax, 2)
        txtYBottom.Text = FormatNumber(cScale.yMin, 2)
        Return cItem.clr
    End Function
    ''' <summary>
    ''' Plots every series of a category on one chart with a shared y scale. The first series fixes
    ''' the row count, the date column and the range; each later series fills one column in key
    ''' order and is drawn over the first.
    ''' </summary>
    Private Function plotAllSeries(ByVal sNames As clsGARRERIAHashList) As System.Drawing.Color
        Dim first As Boolean
        Dim cItem As itemData = Nothing
        Dim i As Integer
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim icount As Integer
        Dim cMbx As comboBoxItems

        Dim cScale As New drawScale
        cScale.yMin = 1000000.0#
        cScale.yMax = -1000000.0#

        dg1.Columns.Clear()
        dg1.Columns.Add("colDate", "")
        Dim strKey As String
        ' Column 0 holds dates and column n holds the nth key, matching the cCount bookkeeping
        ' below.
        For Each strKey In sNames.Keys
            dg1.Columns.Add(strKey, strKey)
        Next strKey

        Dim cCount As Integer = 0

        For Each strKey In sNames.Keys
            cItem = sNames.item(strKey)
            If Not cItem.boolHaveData Then
                Select Case cItem.website
                    Case cFRB
                        If Not getCMTData(strKey) Then
                            ' A failed download ends the whole plot and returns Gray, leaving
                            ' whatever columns and rows were built so far.
                            Return System.Drawing.Color.Gray
                        End If
                    Case cYahoo
                        If Not getYahooData(strKey) Then
                            Return System.Drawing.Color.Gray
                        End If
                End Select
                ' Only the first series rebuilds the range combos, using strFirstItem as set by
                ' the category change.
                If cCount = 0 Then
                    setStartEnd()
                End If
            End If
            ' For the first series cCount is 0, so the dates go into column 0 and cCount becomes 1
            ' before its values are written to column 1; cCount advances once more after every
            ' series, so the second series lands in column 2, the third in column 3, and so on.
            If cCount = 0 Then
                icount = cItem.strDates.GetUpperBound(0)
                iStart = 1
                iEnd = icount
                dg1.Rows.Add(icount)
                cMbx = cmbStart.SelectedItem
                If Not cMbx Is Nothing Then

                    iStart = cMbx.itemData
                    If iStart < 1 Then iStart = 1
                    cMbx = cmbEnd.SelectedItem
                    iEnd = cMbx.itemData
                    If (iEnd > icount) Then iEnd = icount
                End If
                For i = 1 To icount
                    If cItem.strDates(i) <> "" Then
                        dg1.Item(cCount, i - 1).Value = cItem.strDates(i)
                    End If
                Next i
                cCount += 1
            End If
            dg1.Columns(strKey).HeaderCell.Style.BackColor = cItem.clr
            For i = 1 To icount
                ' A later series may be shorter than the first, so each index is checked against
                ' that series' own array and against the grid's row count before it is written.
                If i <= cItem.strDates.GetUpperBound(0) AndAlso cItem.strDates(i) <> "" AndAlso i <= dg1.Rows.Count Then
                    dg1.Item(cCount, i - 1).Value = FormatNumber(cItem.values(i), 2)
                    If (i >= iStart And i <= iEnd) Then
                        If cItem.values(i) < cScale.yMin Then
                            cScale.yMin = cItem.values(i)
                        End If
                        If cItem.values(i) > cScale.yMax Then
                            cScale.yMax = cItem.values(i)
                        End If
                    End If
                End If
            Next i
            cCount += 1
        Next strKey

        ' The date labels come from the grid's date column, that is, from the first series.
        txtXLeft.Text = dg1.Item(0, iStart - 1).Value
        txtXRight.Text = dg1.Item(0, iEnd - 1).Value
        dg1.AutoResizeColumns()

        first = True
        cScale.xMax = iEnd
        cScale.xMin = 1.0#

        Dim cHash As clsGARRERIAHashList
        cHash = sNames

        ' A series whose data end before iStart is skipped, and each one is drawn only up to its
        ' own last index; first is True only for the first series, and all of them share cScale so
        ' the lines can be compared.
        For Each cItem In cHash.values
            If cItem.values.GetUpperBound(0) >= iStart Then Call cDraw.drawLineGraph(pBox, cItem.clr, _
                cItem.values, cScale, iStart, Math.Min(iEnd, cItem.values.GetUpperBound(0)), first, 0, 0, 2)
            first = False
        Next

        txtYTop.Text = FormatNumber(cScale.yMax, 2)
        txtYBottom.Text = FormatNumber(cScale.yMin, 2)

        ' The colour returned is that of the last item the drawing loop visited.
        Return cItem.clr
    End Function

    ''' <summary>
    ''' Builds the CSV query for one ticker from a fixed start in 2000 up to the current day; the
    ''' start month is sent as 0 and the end month as Now.Month - 1, so both use the same zero-based
    ''' month numbering.
    ''' </summary>
    Private Function createYahooURL(ByVal strTicker As String) As String
        Dim strURL As String

        strURL = "http://ichart.finance.yahoo.com/table.csv?s=" & strTicker

        strURL = strURL & "&a=0"
        strURL = strURL & "&b=1"
        strURL = strURL & "&c=2000"
        strURL = strURL & "&d=" & Now.Month - 1
        strURL = strURL & "&e=" & Now.Day
        strURL = strURL & "&f=" & Now.Year
        strURL = strURL & "&g=m"
        strURL = strURL & "&ignore=.csv"

        Return strURL
    End Function
    ''' <summary>
    ''' Builds the address of the monthly text file for one series code; the code comes from
    ''' itemData.strTicker, not from the display key.
    ''' </summary>
    Private Function createFRBURL(ByVal strTicker As String) As String
        Return "http://www.seriesarchive.example/FRBData/" & strTicker & "_monthly.txt"
    End Function

    '1/10/02,5.41

    Private Sub parseCMTData(ByVal cItem As itemData)
        ' Turns the downloaded text of one series into 1-based strDates and values. Reading starts
        ' at the first occurrence of the item's strStartDate and stops at the first line whose
        ' leading comma field is empty or not a date.
        Dim s As String
        Dim strToken As String
        Dim strSep As String
        Dim val As String()
        ' Arrays are sized for one entry per month from the start year up to now: with the current
        ' year 10 after the start year and the current month March, icount = 10*12 + 3 - 1 = 122.
        ' The trim after the loop shrinks them to the lines actually read.
        Dim icount As Integer = DateAndTime.Year(Now()) - _
            DateAndTime.Year(myCDate(cItem.strStartDate, serverCultureInfo))
        icount = (icount * 12) + DateAndTime.Month(Now) - 1

        ReDim cItem.strDates(icount)
        ReDim cItem.values(icount)

        Try
            s = cItem.strData
            ' If strStartDate does not occur, InStr gives 0, Mid raises, and the Catch reports
            ' the error and leaves both arrays at full size and unfilled.
            icount = InStr(s, cItem.strStartDate)
            s = Mid(s, icount)
            strSep = vbCrLf
            ' Lines are split on CRLF when the text contains any, otherwise on a bare LF.
            Dim myregex = New System.Text.RegularExpressions.Regex(strSep, RegexOptions.IgnoreCase)
            Dim mymatch As Integer = myregex.Matches(s).Count

            If mymatch = 0 Then strSep = vbLf

            icount = 0
            ' Each pass takes the next line from s through StripToChar. The loop ends on an empty
            ' first field, when the token equals all the remaining text, or when the first field
            ' is not a date, so a header or trailer line after the data stops it.
            Do While True
                strToken = StripToChar(s, strSep)
                val = Split(strToken, ",")
                If val(0) = "" Then Exit Do
                If strToken = s Then Exit Do
                If val(0) = "" Then Exit Do
                If Not IsDate(val(0)) Then Exit Do

                ' Filling starts at index 1, and the value is the second comma field converted by
                ' myToSingle.
                icount += 1
                cItem.strDates(icount) = val(0)
                cItem.values(icount) = myToSingle(val(1))
            Loop
            ReDim Preserve cItem.strDates(icount)
            ReDim Preserve cItem.values(icount)

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    '    "Date","Open","High","Low","Close","Volume","Adj. Close"
    Private Sub ParseYahooData(ByVal cItem As itemData)
        ' Parses a CSV download. The date column and the close column are found from the header
        ' row, then rows whose year is at or after the start year are copied into 1-based arrays,
        ' which are trimmed to the rows kept.
        Dim aDate As String = "Date"
        Dim aClose As String = "Adj. Close"

        Dim vCloseCol As Integer
        Dim vDateCol As Integer
        Dim t As Integer
        Dim j As Integer
        Dim k As Integer
        Dim k1 As Integer
        Dim val As String()
        Dim rows As String()

        Dim strSep As String = vbLf
        Dim stgSeps As String = ","

        rows = Split(cItem.strData, strSep)
        k = UBound(rows)
        val = Split(rows(0), stgSeps)
        k = UBound(rows)
        val = Split(rows(0), stgSeps)
        k1 = UBound(val)
        vCloseCol = -1
        vDateCol = -1

        ' A later header match overwrites an earlier one. For the header shown above, Close at
        ' column 4 is taken first, then Adj. Close at column 6 replaces it, so column 6 is used.
        For j = 0 To k1
            If val(j) = aDate Then vDateCol = j
            If val(j) = aClose Then
                vCloseCol = j
            Else
                If InStr(val(j), "Adj") > 0 Then
                    vCloseCol = j
                Else
                    If InStr(val(j), "Close") > 0 Then vCloseCol = j
                End If
            End If
        Next j

        ReDim cItem.strDates(k)
        ReDim cItem.values(k)

        t = 0
        ' Rows are read from last to first, so a file listed newest first ends up oldest first in
        ' the arrays; row 0 is the header and is never read as data.
        For j = k To 1 Step -1
            val = Split(rows(j), stgSeps)
            ' A row with no valid date, such as the empty string left by a trailing line feed, is
            ' skipped without using up an index.
            If IsDate(val(vDateCol)) Then
                If myCDate(val(vDateCol), serverCultureInfo).Year >= myCDate(cItem.strStartDate, serverCultureInfo).Year Then
                    t += 1
                    cItem.strDates(t) = val(vDateCol)
                    cItem.values(t) = myToSingle(val(vCloseCol))
                End If
            End If
        Next j

        ReDim Preserve cItem.values(t)
        ReDim Preserve cItem.strDates(t)
    End Sub
    ''' <summary>
    ''' Reads the whole response for a URL as UTF-8 text; exceptions from the request are left to
    ''' the caller.
    ''' </summary>
    Private Function readPage(ByVal strURL As String) As String
        Dim strResult As String
        Dim objWebRequest As WebRequest = WebRequest.Create(strURL)
        Dim objResponse As WebResponse = objWebRequest.GetResponse()
        Dim objStream As Stream = objResponse.GetResponseStream()
        Dim objReader As New StreamReader(objStream, System.Text.Encoding.UTF8)

        strResult = objReader.ReadToEnd()

        Return strResult
    End Function

    ''' <summary>
    ''' Works like readPage, but disposes the response and the reader and turns any exception into
    ''' an empty string, which getCMTData treats as a failed download.
    ''' </summary>
    Private Function downloadPage(ByVal strURL As String) As String
        Try
            Dim objWebRequest As WebRequest = WebRequest.Create(strURL)
            Using objResponse As WebResponse = objWebRequest.GetResponse()
                Dim objStream As Stream = objResponse.GetResponseStream()
                Using objReader As New StreamReader(objStream, System.Text.Encoding.UTF8)
                    Return objReader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Closing by the user only hides the form. The instance and every series downloaded into its hash lists
    ''' survive, and the form can be shown again without downloading again.
    ''' </summary>
    Private Sub frmUSHistory_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any other close reason, such as application shutdown, is not cancelled and lets the form
        ' close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Stretches the grid to the right and bottom edges while leaving room for the status label,
    ''' widens the chart to the right edge, and keeps the right axis label flush with the chart's
    ''' right side.
    ''' </summary>
    Private Sub resizeMe()
        dg1.Width = Me.ClientRectangle.Width - dg1.Left - 2
        dg1.Height = Me.ClientRectangle.Height - dg1.Top - lblStatus.Height - 2
        pBox.Width = Me.ClientRectangle.Width - pBox.Left - 2
        txtXRight.Left = pBox.Left + pBox.Width - txtXRight.Width
    End Sub

    Private Sub frmUSHistory_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        resizeMe()
    End Sub

    ''' <summary>
    ''' Applies a font to the grid and resizes the columns to the new text widths.
    ''' </summary>
    Public Sub setFont(ByVal fnt As Font)
        dg1.Font = fnt
        dg1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Fills the category combo with the five interest-rate categories. Each carries itemData 1,
    ''' which cmdStatistics_Click reads as leave to honour the radio-button choice. Selecting index
    ''' 0 raises cmbDataType_SelectedIndexChanged, so the hash lists must exist before this runs.
    ''' </summary>
    Private Sub setDataItems()
        Dim cmx As New comboBoxItems

        cmx.strItem = cCMTRates
        cmx.itemData = 1
        cmbDataType.Items.Add(cmx)

        cmx = New comboBoxItems
        cmx.strItem = cSwapRates
        cmx.itemData = 1
        cmbDataType.Items.Add(cmx)

        cmx = New comboBoxItems
        cmx.strItem = cEuroDeposit
        cmx.itemData = 1
        cmbDataType.Items.Add(cmx)

        cmx = New comboBoxItems
        cmx.strItem = cTIPRates
        cmx.itemData = 1
        cmbDataType.Items.Add(cmx)

        cmx = New comboBoxItems
        cmx.strItem = cCorpYield
        cmx.itemData = 1
        cmbDataType.Items.Add(cmx)

        cmbDataType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The name lists are built before setDataItems because its selection raises the change
    ''' handler, which reads cHash.Keys of the chosen list. The menu check and TopMost both start
    ''' true so the toggle stays in step with the form.
    ''' </summary>
    Private Sub frmUSHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        garreriaCommon.initializeDataGridView(dg1, False)
        dg1.EnableHeadersVisualStyles = False
        setCMTNames()
        setOtherIntRateNames()
        setCurrentCurveNames()
        cmbDataType.Items.Clear()
        Call setDataItems()
        AlwaysVisibleToolStripMenuItem.Checked = True
        Me.TopMost = True
        resizeMe()
    End Sub

#Region " CMT/Historical Int. Rates Data "
    ''' <summary>
    ''' Downloads and parses one series if it is not loaded yet. The argument is the display key in
    ''' cHash; the code used in the URL is the item's strTicker. Returns False when there is no
    ''' current list, when the key is missing, or when the download comes back empty, and True when
    ''' the data are loaded now or were loaded before.
    ''' </summary>
    Private Function getCMTData(ByVal strTicker As String) As Boolean

        Dim cItem As itemData
        Dim strURL As String

        If cHash Is Nothing Then Return False
        If cHash.hasKey(strTicker) Then
            cItem = cHash.item(strTicker)
            If Not cItem.boolHaveData Then
                strURL = createFRBURL(cItem.strTicker)
                lblStatus.Text = "Getting data: " & cItem.strTicker
                ' The label is repainted at once because the download blocks the UI thread until
                ' it finishes.
                Call lblStatus.Refresh()

                cItem.strData = downloadPage(strURL)
                If cItem.strData = "" Then Return False
                Call parseCMTData(cItem)
                ' Once the download returns text, the item is marked as loaded, so it is
                ' not fetched again while the form lives.
                cItem.boolHaveData = True
                Return True
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The three current-curve items all point at the same release text, and here website holds
    ''' that address instead of a site tag. plotCurrentCurve downloads the address directly, and
    ''' parseCurrentData chooses the section by key.
    ''' </summary>
    Private Sub setCurrentCurveNames()
        Dim cItem As itemData
        currentCurves = New clsGARRERIAHashList

        cItem = New itemData
        cItem.strTicker = cCurrentCMT
        cItem.website = "http://www.federalreserve.gov/Releases/H15/update/h15upd.txt"
        cItem.clr = Color.LightGreen
        currentCurves.add(cCurrentCMT, cItem)
        cItem = New itemData
        cItem.strTicker = cCurrentTIPS
        cItem.website = "http://www.federalreserve.gov/Releases/H15/update/h15upd.txt"
        cItem.clr = Color.LightCyan
        currentCurves.add(cCurrentTIPS, cItem)
        cItem = New itemData
        cItem.strTicker = cCurrentCorp
        cItem.website = "http://www.federalreserve.gov/Releases/H15/update/h15upd.txt"
        cItem.clr = Color.LightGreen
        currentCurves.add(cCurrentCorp, cItem)
    End Sub

    ''' <summary>
    ''' Builds the corporate, Euro deposit, TIPS and swap lists. Each group gets its site tag and
    ''' start date in a loop after its items are added. parseCMTData searches for that start date to
    ''' find the first line, and uses its year to size the arrays.
    ''' </summary>
    Private Sub setOtherIntRateNames()
        Dim cItem As itemData
        CorpYieldNames = New clsGARRERIAHashList
        cItem = New itemData
        cItem.strTicker = "H15_AAA_NA"
        cItem.clr = Color.LightGreen
        CorpYieldNames.add("AAA Yield", cItem)
        cItem = New itemData
        cItem.strTicker = "H15_BAA_NA"
        cItem.clr = Color.LightCyan
        CorpYieldNames.add("BAA Yield", cItem)
        For Each cItem In CorpYieldNames.values
            cItem.website = cFRB
            cItem.strStartDate = "1/31/2000"
        Next

        EuroDepositNames = New clsGARRERIAHashList
        cItem = New itemData
        cItem.strTicker = "H15_ED_M1"
        cItem.clr = Color.LightCoral
        EuroDepositNames.add("1 Month", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_ED_M3"
        cItem.clr = Color.LightBlue
        EuroDepositNames.add("3 Month", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_ED_M6"
        cItem.clr = Color.Yellow
        EuroDepositNames.add("6 Month", cItem)

        For Each cItem In EuroDepositNames.values
            cItem.website = cFRB
            cItem.strStartDate = "1/31/2000"
        Next

        TIPSNames = New clsGARRERIAHashList
        cItem = New itemData
        cItem.strTicker = "H15_TCMII_Y5"
        cItem.clr = Color.LightGreen
        TIPSNames.add("5 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMII_Y7"
        cItem.clr = Color.Cyan
        TIPSNames.add("7 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMII_Y10"
        cItem.clr = Color.Orange
        TIPSNames.add("10 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMII_Y20"
        cItem.clr = Color.PaleGreen
        TIPSNames.add("20 Year", cItem)

        ' TIPS series start in 2004 and swaps in 2001 instead of 2000, so for these lists
        ' parseCMTData looks for a later first line and sizes its arrays from a later year.
        For Each cItem In TIPSNames.values
            cItem.website = cFRB
            cItem.strStartDate = "7/31/2004"
        Next

        SwapRateNames = New clsGARRERIAHashList
        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y1"
        cItem.clr = Color.LightGreen
        SwapRateNames.add("1 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y2"
        cItem.clr = Color.Lavender
        SwapRateNames.add("2 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y3"
        cItem.clr = Color.Cyan
        SwapRateNames.add("3 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y4"
        cItem.clr = Color.Orange
        SwapRateNames.add("4 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y5"
        cItem.clr = Color.Fuchsia
        SwapRateNames.add("5 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y7"
        cItem.clr = Color.Blue
        SwapRateNames.add("7 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y10"
        cItem.clr = Color.Orange
        SwapRateNames.add("10 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_SWAPS_Y30"
        cItem.clr = Color.PaleGreen
        SwapRateNames.add("30 Year", cItem)

        For Each cItem In SwapRateNames.values
            cItem.website = cFRB
            cItem.strStartDate = "1/31/2001"
        Next
    End Sub
    ''' <summary>
    ''' Builds the nine Treasury constant-maturity items, each with its own colour and all with the
    ''' same site tag and start date; the keys are the names shown in cmbDataItems.
    ''' </summary>
    Private Sub setCMTNames()
        Dim cItem As itemData
        CMTNames = New clsGARRERIAHashList
        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_M3"
        cItem.clr = Color.LightBlue
        CMTNames.add("3 Month", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_M6"
        cItem.clr = Color.Yellow
        CMTNames.add("6 Month", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_Y1"
        cItem.clr = Color.LightCoral
        CMTNames.add("1 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_Y2"
        cItem.clr = Color.LightGreen
        CMTNames.add("2 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_Y3"
        cItem.clr = Color.Cyan
        CMTNames.add("3 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_Y5"
        cItem.clr = Color.Orange
        CMTNames.add("5 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_Y7"
        cItem.clr = Color.PaleGreen
        CMTNames.add("7 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_Y10"
        cItem.clr = Color.LightPink
        CMTNames.add("10 Year", cItem)

        cItem = New itemData
        cItem.strTicker = "H15_TCMNOM_Y20"
        cItem.clr = Color.SlateBlue
        CMTNames.add("20 Year", cItem)

        For Each cItem In CMTNames.values
            cItem.website = cFRB
            cItem.strStartDate = "1/31/2000"
        Next
    End Sub

#End Region

#Region " US Equity Index Data "
    ''' <summary>
    ''' Builds the US index list with the Yahoo tag; only the year of the start date matters,
    ''' because ParseYahooData compares years alone.
    ''' </summary>
    Private Sub setUSIndexNames()
        Dim cItem As itemData
        USIndexNames = New clsGARRERIAHashList
        cItem = New itemData
        cItem.strTicker = "^GSPC"
        cItem.clr = Color.LawnGreen
        USIndexNames.add("S&P 500", cItem)

        cItem = New itemData
        cItem.strTicker = "^DJI"
        cItem.clr = Color.LightCoral
        USIndexNames.add("Dow Jones Industrials", cItem)

        cItem = New itemData
        cItem.strTicker = "^IXIC"
        cItem.clr = Color.Gold
        USIndexNames.add("Nasdaq Composite", cItem)

        For Each cItem In USIndexNames.values
            cItem.website = cYahoo
            cItem.strStartDate = "01/01/2000"
        Next
    End Sub

    ''' <summary>
    ''' Same setup for the nine international indexes, each with a distinct colour so they can be
    ''' told apart under All.
    ''' </summary>
    Private Sub setIntEquityIndexNames()
        Dim cItem As itemData
        IntEquityIndexNames = New clsGARRERIAHashList
        cItem = New itemData
        cItem.strTicker = "^GDAXI"
        cItem.clr = Color.LawnGreen
        IntEquityIndexNames.add("DAX (Germany)", cItem)

        cItem = New itemData
        cItem.strTicker = "^FTSE"
        cItem.clr = Color.LightCoral
        IntEquityIndexNames.add("FTSE (UK)", cItem)

        cItem = New itemData
        cItem.strTicker = "^FCHI"
        cItem.clr = Color.Gold
        IntEquityIndexNames.add("CAC (France)", cItem)

        cItem = New itemData
        cItem.strTicker = "^SSMI"
        cItem.clr = Color.Cyan
        IntEquityIndexNames.add("SSMI (Switzerland)", cItem)

        cItem = New itemData
        cItem.strTicker = "^GSPTSE"
        cItem.clr = Color.Red
        IntEquityIndexNames.add("TSE (Toronto)", cItem)

        cItem = New itemData
        cItem.strTicker = "^AORD"
        cItem.clr = Color.Fuchsia
        IntEquityIndexNames.add("AORD (Australia)", cItem)

        cItem = New itemData
        cItem.strTicker = "^N225"
        cItem.clr = Color.Yellow
        IntEquityIndexNames.add("Nikkei 225 (Japan)", cItem)

        cItem = New itemData
        cItem.strTicker = "^SSEC"
        cItem.clr = Color.White
        IntEquityIndexNames.add("Shanghai (China)", cItem)

        cItem = New itemData
        cItem.strTicker = "^BSESN"
        cItem.clr = Color.Blue
        IntEquityIndexNames.add("Sensex (India)", cItem)

        For Each cItem In IntEquityIndexNames.values
            cItem.website = cYahoo
            cItem.strStartDate = "01/01/2000"
        Next
    End Sub

    ''' <summary>
    ''' Counterpart of getCMTData for the CSV download, with the same key lookup and return values,
    ''' except that the downloaded text is parsed and the item marked loaded without any check for
    ''' an empty result.
    ''' </summary>
    Private Function getYahooData(ByVal strTicker As String) As Boolean
        Dim cItem As itemData
        Dim strURL As String


        If cHash Is Nothing Then Return False
        If cHash.hasKey(strTicker) Then
            cItem = cHash.item(strTicker)
            If Not cItem.boolHaveData Then
                strURL = createYahooURL(cItem.strTicker)
                lblStatus.Text = "Getting data: " & cItem.strTicker
                Call lblStatus.Refresh()

                cItem.strData = downloadPage(strURL)
                Call ParseYahooData(cItem)
                cItem.boolHaveData = True
                Return True
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function
#End Region

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Call garreriaCommon.datagridCtrlC(dg1)
    End Sub

    Private Sub CopyAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAllToolStripMenuItem.Click
        Call garreriaCommon.datagridCopyAll(dg1)
    End Sub

    ''' <summary>
    ''' Hover tooltip: the cursor position, the chart size and the four axis text boxes set by the
    ''' last plot are passed to showPointDate; an empty result leaves the previous tooltip in place.
    ''' </summary>
    Private Sub pBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pBox.MouseMove
        Dim str As String
        str = cDraw.showPointDate(e.X, e.Y, pBox.Height, pBox.Width, txtYTop.Text, txtYBottom.Text, txtXLeft.Text, txtXRight.Text)
        If (Not str = "") Then ToolTip1.SetToolTip(pBox, str)
    End Sub

#Region " Plot Data "
    Private Sub DisclaimerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisclaimerToolStripMenuItem.Click
        Call showDisclaimer()
    End Sub

    ''' <summary>
    ''' Reads a fixed number of rows below a section heading in the current-rates text. Lines are
    ''' split on LF and the first line containing the heading, ignoring case, is found. Each
    ''' following row is split on single spaces. From token 1 on, numeric tokens become the value
    ''' and other non-empty tokens the label, and the last token of each kind in a row wins. Token 0
    ''' is never read.
    ''' </summary>
    Private Sub parseCurrentData(ByVal cItem As itemData, ByVal curveType As String)

        Dim astLineArray() As String
        Dim astLineData() As String
        Dim ICount As Integer

        Dim iRowCounter As Integer
        Dim iTotalArraySize As Integer
        Dim iLineCounter As Integer
        Dim iIndexPairCounter As Integer
        Dim heading As String = "incorrectstring"
        Dim strData As String
        Dim ex As Exception
        strData = cItem.strData
        'First, split the lines up
        astLineArray = strData.Split(New Char() {vbLf})


        ' If the heading is not found the arrays are left as they were; if it lies too close to
        ' the end, reading a row past the last line raises, and the empty Catch keeps whatever was
        ' filled so far.
        Try

            'Some useful variables are:
            ' iTotalArraySize = maximum index number of astLineArray
            ' heading = the section heading (lower case) searched for in astLineArray

            Select Case curveType
                ' Treasury section: the line right after the heading is skipped, and 11 rows are
                ' read into indices 1 to 11.
                Case cCurrentCMT
                    heading = ("Treasury constant maturities").ToLower
                    iTotalArraySize = astLineArray.GetUpperBound(0)
                    For iLineCounter = 0 To iTotalArraySize
                        If astLineArray(iLineCounter).ToLower.Contains(heading.ToLower) Then
                            ReDim cItem.strDates(11)
                            ReDim cItem.values(11)
                            ICount = 1
                            ' For example, a row " A 4.90" splits into "", "A" and "4.90", which
                            ' gives label A and value 4.90 at the current index.
                            For iRowCounter = iLineCounter + 2 To iLineCounter + 12
                                astLineData = astLineArray(iRowCounter).Split(New Char() {" "})
                                For iIndexPairCounter = 1 To astLineData.GetUpperBound(0)
                                    If IsNumeric(astLineData(iIndexPairCounter)) Then
                                        cItem.values(ICount) = myToSingle(astLineData(iIndexPairCounter))
                                    ElseIf astLineData(iIndexPairCounter) <> "" Then
                                        cItem.strDates(ICount) = astLineData(iIndexPairCounter)
                                    End If
                                Next iIndexPairCounter
                                ICount += 1
                            Next iRowCounter
                            Return
                        End If
                    Next iLineCounter
                ' Inflation-indexed section: the 5 rows directly below the heading are read into
                ' indices 1 to 5.
                Case cCurrentTIPS
                    heading = ("Inflation indexed").ToLower
                    iTotalArraySize = astLineArray.GetUpperBound(0)
                    For iLineCounter = 0 To iTotalArraySize
                        If astLineArray(iLineCounter).ToLower.Contains(heading.ToLower) Then
                            ReDim cItem.strDates(5)
                            ReDim cItem.values(5)
                            ICount = 1
                            For iRowCounter = iLineCounter + 1 To iLineCounter + 5
                                astLineData = astLineArray(iRowCounter).Split(New Char() {" "})
                                For iIndexPairCounter = 1 To astLineData.GetUpperBound(0)
                                    If IsNumeric(astLineData(iIndexPairCounter)) Then
                                        cItem.values(ICount) = myToSingle(astLineData(iIndexPairCounter))
                                    ElseIf astLineData(iIndexPairCounter) <> "" Then
                                        cItem.strDates(ICount) = astLineData(iIndexPairCounter)
                                    End If
                                Next iIndexPairCounter
                                ICount += 1
                            Next iRowCounter
                            Return
                        End If
                    Next iLineCounter
                ' Corporate section: the 2 rows directly below the heading line; this branch
                ' leaves the search with Exit For instead of Return.
                Case cCurrentCorp
                    heading = ("Moody's").ToLower
                    iTotalArraySize = astLineArray.GetUpperBound(0)
                    For iLineCounter = 0 To iTotalArraySize
                        If astLineArray(iLineCounter).ToLower.Contains(heading.ToLower) Then
                            ReDim cItem.strDates(2)
                            ReDim cItem.values(2)
                            ICount = 1
                            For iRowCounter = iLineCounter + 1 To iLineCounter + 2
                                astLineData = astLineArray(iRowCounter).Split(New Char() {" "})
                                For iIndexPairCounter = 1 To astLineData.GetUpperBound(0)
                                    If IsNumeric(astLineData(iIndexPairCounter)) Then
                                        cItem.values(ICount) = myToSingle(astLineData(iIndexPairCounter))
                                    ElseIf astLineData(iIndexPairCounter) <> "" Then
                                        cItem.strDates(ICount) = astLineData(iIndexPairCounter)
                                    End If
                                Next iIndexPairCounter
                                ICount += 1
                            Next iRowCounter
                            Exit For
                        End If
                    Next iLineCounter
            End Select
        Catch ex

        End Try

        Return
    End Sub
    ''' <summary>
    ''' Downloads and plots one current curve, drawing every parsed point and labelling the x axis
    ''' with the first and last row labels instead of dates.
    ''' </summary>
    Private Function plotCurrentCurve(ByVal sNames As clsGARRERIAHashList, ByVal strKey As String) As System.Drawing.Color
        Dim yMin As Single = 1000000.0#
        Dim yMax As Single = -1000000.0#
        Dim cItem As itemData
        Dim i As Integer
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim icount As Integer
        Dim cScale As New drawScale
        cScale.yMin = 1000000.0#
        cScale.yMax = -1000000.0#
        cItem = Nothing
        cItem = sNames.item(strKey)

        ' boolHaveData is never set along this path, so each plot downloads and parses the text
        ' again.
        If Not cItem.boolHaveData Then
            lblStatus.Text = "Getting data: " & cItem.strTicker
            Call lblStatus.Refresh()

            cItem.strData = downloadPage(cItem.website)
            ' The section is chosen from cmbDataItems.Text, which equals strKey when
            ' cmdPlotData_Click makes the call.
            parseCurrentData(cItem, cmbDataItems.Text)
        End If
        iStart = 1
        iEnd = cItem.values.GetUpperBound(0)
        iEnd = iEnd
        dg1.Columns.Clear()
        dg1.Columns.Add("colDate", "")
        dg1.Columns.Add(cmbDataItems.Text, cmbDataItems.Text)
        icount = cItem.strDates.GetUpperBound(0)
        dg1.Rows.Add(icount)
        iStart = 1
        iEnd = icount
        For i = 1 To icount
            If cItem.strDates(i) <> "" Then
                dg1.Item(0, i - 1).Value = cItem.strDates(i)
                dg1.Item(1, i - 1).Value = FormatNumber(cItem.values(i), 2)
                If (i >= iStart And i <= iEnd) Then
                    If cItem.values(i) < cScale.yMin Then
                        cScale.yMin = cItem.values(i)
                    End If
                    If cItem.values(i) > cScale.yMax Then
                        cScale.yMax = cItem.values(i)
                    End If
                End If
            End If
        Next i
        dg1.Columns.Item(1).HeaderCell.Style.BackColor = cItem.clr
        dg1.AutoResizeColumns()
        cScale.xMax = iEnd
        cScale.xMin = 1.0#
        Call cDraw.drawLineGraph(pBox, cItem.clr, _
            cItem.values, cScale, iStart, iEnd, True, 0, 0, 2)

        txtXLeft.Text = cItem.strDates(iStart)
        txtXRight.Text = cItem.strDates(iEnd)
        txtYTop.Text = FormatNumber(cScale.yMax, 2)
        txtYBottom.Text = FormatNumber(cScale.yMin, 2)
        Return cItem.clr
    End Function
    Private Sub cmdPlotData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlotData.Click
        'In English: If we have a valid hash then
        'I suppose what the code is saying is:
        'If it is possible that we have a valid hash, then proceed.  If not don't bother.

        If cHash Is Nothing Then Exit Sub

        Dim c As System.Drawing.Color

        ' Current curves are handled separately and return before dg1.Tag is updated, so the Tag
        ' keeps the name of the previous table.
        If cmbDataType.Text = cCurrentCurves Then
            c = plotCurrentCurve(cHash, cmbDataItems.Text)

            ToolTip1.SetToolTip(dg1, "Historical data, monthly")
            lblStatus.Text = cmbDataType.Text & " : " & cmbDataItems.Text
            lblStatus.BackColor = c
            Exit Sub
        End If

        Try
            If cmbDataItems.Text = "All" Then
                c = plotAllSeries(cHash)
            Else
                c = plotOneSeries(cHash, cmbDataItems.Text)
            End If

            ToolTip1.SetToolTip(dg1, "Historical data, monthly")
            lblStatus.Text = cmbDataType.Text & " : " & cmbDataItems.Text
            lblStatus.BackColor = c
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        ' The Tag becomes the Excel sheet name in EToolStripMenuItem_Click.
        dg1.Tag = cmbDataType.Text & "_" & cmbDataItems.Text
    End Sub
    ''' <summary>
    ''' Switches the active list. All range and analysis controls are restored first, then hidden
    ''' again for current curves, which also get no All entry. The first combo entry is selected,
    ''' which is All when present, and the range combos are rebuilt from the first key.
    ''' </summary>
    Private Sub cmbDataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataType.SelectedIndexChanged
        Dim strKey As String
        cmbDataItems.Items.Clear()

        btnPCA.Visible = True
        cmdStatistics.Visible = True
        cmbStart.Visible = True
        cmbEnd.Visible = True
        Label3.Visible = True
        Label4.Visible = True
        rdChanges.Visible = True
        rdLevel.Visible = True
        rdLogChanges.Visible = True
        rdChanges.Enabled = True
        rdLevel.Enabled = True
        rdLogChanges.Enabled = True
        rdReturns.Enabled = True
        btnPCA.Enabled = True
        cmdStatistics.Text = "Statistics On"

        Select Case cmbDataType.Text
            Case cCMTRates
                cmbDataItems.Items.Add("All")
                cHash = CMTNames
            Case cSwapRates
                cmbDataItems.Items.Add("All")
                cHash = SwapRateNames
            Case cEuroDeposit
                cmbDataItems.Items.Add("All")
                cHash = EuroDepositNames
            Case cCorpYield
                cmbDataItems.Items.Add("All")
                cHash = CorpYieldNames
            Case cTIPRates
                cmbDataItems.Items.Add("All")
                cHash = TIPSNames
            Case cCurrentCurves
                cHash = currentCurves
                btnPCA.Visible = False
                cmdStatistics.Visible = False
                cmbStart.Visible = False
                cmbEnd.Visible = False
                Label3.Visible = False
                Label4.Visible = False
                rdChanges.Visible = False
                rdLevel.Visible = False
                rdLogChanges.Visible = False
                rdReturns.Visible = False
            Case cMyData
                cmbDataItems.Items.Add("All")
                cHash = myData
        End Select
        ' strFirstItem becomes the first key that Keys enumerates.
        strFirstItem = ""
        For Each strKey In cHash.Keys
            cmbDataItems.Items.Add(strKey)
            If strFirstItem = "" Then strFirstItem = strKey
        Next strKey
        cmbDataItems.SelectedIndex = 0
        Call setStartEnd()
    End Sub
    ''' <summary>
    ''' Fills cmbStart and cmbEnd from strFirstItem's dates, each entry carrying its array index,
    ''' with both combos sharing the same entry objects; start selects the first entry and end the
    ''' last. If that series is not loaded yet the combos stay empty, so plots use the full length
    ''' and the statistics and PCA handlers keep iStart and iEnd at 0.
    ''' </summary>
    Private Sub setStartEnd()
        Dim i As Integer
        Dim cItem As itemData
        Dim cMbx As comboBoxItems

        cmbStart.Items.Clear()
        cmbEnd.Items.Clear()
        cItem = cHash.item(strFirstItem)

        If Not cItem.boolHaveData Then Exit Sub

        For i = 1 To cItem.strDates.GetUpperBound(0)
            cMbx = New comboBoxItems
            cMbx.strItem = cItem.strDates(i)
            cMbx.itemData = i
            ' Slots that were never filled stay Nothing and are left out of both combos.
            If Not cMbx.strItem Is Nothing Then
                cmbStart.Items.Add(cMbx)
                cmbEnd.Items.Add(cMbx)
            End If
        Next i
        If cmbStart.Items.Count > 0 Then cmbStart.SelectedIndex = 0
        If cmbEnd.Items.Count > 0 Then cmbEnd.SelectedIndex = cmbEnd.Items.Count - 1
    End Sub

#End Region


#Region " Statistics "
    ''' <summary>
    ''' Fills one row of mean, volatility, skewness, kurtosis, JB statistic and autocorrelation per
    ''' series over the chosen index range; itemData.calcPortStat computes the figures and stores
    ''' them on the item.
    ''' </summary>
    Private Sub cmdStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStatistics.Click
        If cHash Is Nothing Then Exit Sub

        Try
            Dim cmx As comboBoxItems
            Dim cItem As itemData
            Dim icount As Integer
            Dim key As String
            Dim cmxSelected As comboBoxItems
            Dim iStart As Integer
            Dim iEnd As Integer
            Dim iType As Integer
            cmxSelected = cmbDataType.SelectedItem
            ' Every category added by setDataItems has itemData 1, so the radio choice is used; a
            ' category carrying 0 would always use log changes and would check that radio.
            iType = cmxSelected.itemData

            dg1.Columns.Clear()
            dg1.Columns.Add("c0", "")
            dg1.Columns.Add("c1", "Average")
            dg1.Columns.Add("c2", "Volatility")
            dg1.Columns.Add("c3", "Skewness")
            dg1.Columns.Add("c4", "Kurtosis")
            dg1.Columns.Add("c5", "JB Statistic")
            dg1.Columns.Add("c6", "Autocorrelation")

            If cmbDataItems.Text = "All" Then
                dg1.Rows.Add(cHash.Count)
                icount = 0
                For Each key In cHash.Keys
                    cItem = cHash.item(key)
                    ' For All the range is read only once, before the first series.
                    If icount = 0 Then
                        cmx = cmbStart.SelectedItem
                        If Not cmx Is Nothing Then
                            iStart = cmx.itemData
                            cmx = cmbEnd.SelectedItem
                            iEnd = cmx.itemData
                        End If
                    End If
                    ' A series that has not been downloaded stops the table at that row with a
                    ' message; rows already filled stay in place.
                    If Not cItem.boolHaveData Then
                        MsgBox("The data are not available; please download and plot the data first", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    Dim n As Integer
                    If iType <> 0 Then
                        If rdLevel.Checked Then
                            n = cItem.cRetLevel
                        ElseIf rdChanges.Checked Then
                            n = cItem.cRetChange
                        ElseIf rdLogChanges.Checked Then
                            n = cItem.cRetLogChange
                        ElseIf rdReturns.Checked Then
                            n = cItem.cRetReturn
                        Else
                            ' When no radio button is checked, log changes are used.
                            n = cItem.cRetLogChange
                        End If
                    Else
                        n = cItem.cRetLogChange
                        rdLogChanges.Checked = True
                    End If
                    cItem.calcPortStat(iStart, iEnd, n)
                    dg1.Item(0, icount).Value = key
                    dg1.Item(1, icount).Value = FormatNumber(cItem.mean, 4)
                    dg1.Item(2, icount).Value = FormatNumber(cItem.vol, 4)
                    dg1.Item(3, icount).Value = FormatNumber(cItem.skew, 4)
                    dg1.Item(4, icount).Value = FormatNumber(cItem.kurt, 4)
                    dg1.Item(5, icount).Value = FormatNumber(cItem.jbStat, 4)
                    dg1.Item(6, icount).Value = FormatNumber(cItem.autoCorr, 4)
                    dg1.Item(0, icount).Style.BackColor = cItem.clr
1000:                icount += 1
                Next key
            Else
                dg1.Rows.Add(1)
                key = cmbDataItems.Text
                cItem = cHash.item(key)
                cmx = cmbStart.SelectedItem
                If Not cmx Is Nothing Then
                    iStart = cmx.itemData
                    cmx = cmbEnd.SelectedItem
                    iEnd = cmx.itemData
                End If
                Dim n As Integer
                If iType <> 0 Then
                    If rdLevel.Checked Then
                        n = cItem.cRetLevel
                    ElseIf rdChanges.Checked Then
                        n = cItem.cRetChange
                    ElseIf rdLogChanges.Checked Then
                        n = cItem.cRetLogChange
                    ElseIf rdReturns.Checked Then
                        n = cItem.cRetReturn
                    Else
                        n = cItem.cRetLogChange
                    End If
                Else
                    n = cItem.cRetLogChange
                    rdLogChanges.Checked = True
                End If
                cItem.calcPortStat(iStart, iEnd, n)
                icount = 0
                dg1.Item(0, icount).Value = key
                dg1.Item(1, icount).Value = FormatNumber(cItem.mean, 4)
                dg1.Item(2, icount).Value = FormatNumber(cItem.vol, 4)
                dg1.Item(3, icount).Value = FormatNumber(cItem.skew, 4)
                dg1.Item(4, icount).Value = FormatNumber(cItem.kurt, 4)
                dg1.Item(5, icount).Value = FormatNumber(cItem.jbStat, 4)
                dg1.Item(6, icount).Value = FormatNumber(cItem.autoCorr, 4)
                dg1.Item(0, icount).Style.BackColor = cItem.clr
            End If

            dg1.AutoResizeColumns()
            ToolTip1.SetToolTip(dg1, "Properties of monthly returns.  The excess kurtosis and the unbiased estimate of skewness are shown.  The critical values for the JB statistic are 5.99 (95%) and 9.21 (99%)")
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try

        dg1.Tag = "Stat_" & cmbDataType.Text & "_" & cmbDataItems.Text

    End Sub

#End Region

   
    ''' <summary>
    ''' Flips the menu check and TopMost together, so both always show the same state.
    ''' </summary>
    Private Sub AlwaysVisibleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlwaysVisibleToolStripMenuItem.Click
        If Not AlwaysVisibleToolStripMenuItem.Checked Then
            AlwaysVisibleToolStripMenuItem.Checked = True
            Me.TopMost = True
        Else
            AlwaysVisibleToolStripMenuItem.Checked = False
            Me.TopMost = False
        End If
    End Sub

    Private Sub UserTipToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserTipToolStripMenuItem.Click
        ' Opens the help page found under strGARRERIAPath in the parent help browser.
        modValuation.parentHelpBrowser(strGARRERIAPath & "public/modules/garreriaRT/UserTips/UserTips_HistoricalData.htm")
    End Sub

    ''' <summary>
    ''' Runs principal components across every series of the category over the chosen range. The
    ''' grid then shows factor volatilities, proportions, means and loadings, and the chart plots
    ''' the loadings of up to three factors across the series.
    ''' </summary>
    Private Sub btnPCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPCA.Click
        If cHash Is Nothing Then Exit Sub

        Dim pca As New clsPCA
        Try

            Dim cmx As comboBoxItems
            Dim cItem As itemData
            Dim icount As Integer
            Dim key As String
            Dim iStart As Integer
            Dim iEnd As Integer
            Dim i As Integer
            cmx = cmbStart.SelectedItem
            If Not cmx Is Nothing Then
                iStart = cmx.itemData
                cmx = cmbEnd.SelectedItem
                iEnd = cmx.itemData
            End If

            ' Each series gives iEnd - iStart observations, taken from iStart + 1 to iEnd and
            ' stored from position 1 on: with iStart 1 and iEnd 13, that is 12 observations per
            ' series.
            pca.InitializeLocalData(cHash.Keys.Count, iEnd - iStart)
            icount = 0
            For Each key In cHash.Keys
                cItem = cHash.item(key)
                If Not cItem.boolHaveData Then
                    MsgBox("The data are not available; please download and plot the data first; this will download the data required", MsgBoxStyle.Information)
                    Exit Sub
                End If
                If iStart = iEnd Then
                    MsgBox("The end date must be greater than the start date; please make sure you plot the series to set the start and end dates correctly", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                icount = icount + 1
                ' Levels use the raw values and changes take the difference from the previous
                ' point. Any other choice, returns included, uses log ratios, and a zero or
                ' negative ratio gives NaN or negative infinity.
                If rdLevel.Checked Then
                    For i = iStart + 1 To iEnd
                        pca.SetLocalData(icount, i - iStart, cItem.values(i))
                    Next i
                ElseIf rdChanges.Checked Then
                    For i = iStart + 1 To iEnd
                        pca.SetLocalData(icount, i - iStart, cItem.values(i) - cItem.values(i - 1))
                    Next i
                Else
                    For i = iStart + 1 To iEnd
                        pca.SetLocalData(icount, i - iStart, Math.Log(cItem.values(i) / cItem.values(i - 1)))
                    Next i
                End If
            Next key

            pca.DoPCALocalData(pca.cCovariances)
            dg1.Columns.Clear()
            dg1.Columns.Add("c0", "")
            dg1.Columns.Add("c1", "Mean")
            Dim j As Integer
            For j = 1 To cHash.Keys.Count
                dg1.Columns.Add("c" & j.ToString, "Factor" & j.ToString)
            Next j

            ' Row 0 holds factor volatilities as square roots of the eigenvalues and row 1 the
            ' proportions in percent. Each later row is one series, with its mean in column 1 and
            ' its loading on factor j in column j + 1.
            dg1.Rows.Add(cHash.Keys.Count + 2)
            dg1.Item(0, 0).Value = "Volatility"
            dg1.Item(0, 1).Value = "Proportion"

            icount = 0

            For Each key In cHash.Keys
                icount = icount + 1
                dg1.Item(0, 1 + icount).Value = key
                dg1.Item(icount + 1, 0).Value = Format(Math.Sqrt(pca.GetEval(icount)), "#####0.0000")
                dg1.Item(icount + 1, 1).Value = Format(pca.GetProportion(icount) * 100, "#####0.0000")
                dg1.Item(1, 1 + icount).Value = Format(pca.GetMean(icount), "#####0.0000")
            Next key
            For i = 1 To cHash.Keys.Count
                For j = 1 To cHash.Keys.Count
                    dg1(j + 1, i + 1).Value = Format(pca.GetEvec(i, j), "#####0.0000")
                Next j
            Next i

            Dim cScale As New drawScale
            cScale.yMin = 1000000.0#
            cScale.yMax = -1000000.0#

            Dim alist As ArrayList
            Dim mi As Integer
            alist = New ArrayList
            ' At most three factors are drawn: two series give two, and three or more give three.
            If cHash.Count > 2 Then
                mi = 3
            Else
                mi = cHash.Count
            End If
            For i = 1 To mi

                cItem = New itemData
                ReDim cItem.values(cHash.Keys.Count)
                For j = 1 To cHash.Keys.Count
                    ' Loadings are read back from the formatted grid text, so they carry only the
                    ' four decimals shown.
                    cItem.values(j) = myToSingle(dg1(i + 1, j + 1).Value)
                    If cItem.values(j) < cScale.yMin Then
                        cScale.yMin = cItem.values(j)
                    End If
                    If cItem.values(j) > cScale.yMax Then
                        cScale.yMax = cItem.values(j)
                    End If
                Next j
                alist.Add(cItem)

            Next i

            ' The range is padded outward: a max of 0.6 becomes 0.66 and a min of -0.5 becomes
            ' -0.55, while a negative max such as -0.4 rises to -0.38 and a positive min drops by
            ' 5 percent. Equal extremes are pulled 0.1 apart so the scale has height.
            If cScale.yMax > 0 Then
                cScale.yMax = cScale.yMax * 1.1
            Else
                cScale.yMax = cScale.yMax * 0.95
            End If
            If cScale.yMin > 0 Then
                cScale.yMin = cScale.yMin * 0.95
            Else
                cScale.yMin = cScale.yMin * 1.1
            End If
            If cScale.yMax = cScale.yMin Then
                cScale.yMax = cScale.yMin + 0.1
            End If
            cScale.xMin = 1.0#
            cScale.xMax = cHash.Keys.Count

            txtXLeft.Text = "1"
            txtXRight.Text = cHash.Keys.Count

            Dim first As Boolean
            first = True
            ' Clears the chart before the factor lines are drawn.
            pBox.Image = Nothing
            For icount = 0 To alist.Count - 1
                cItem = alist.Item(icount)
                ' Factor colours match the header colours of their grid columns, so the grid
                ' doubles as a legend.
                cItem.clr = getPieColor(icount + 1)
                dg1.Columns.Item(icount + 2).HeaderCell.Style.BackColor = cItem.clr
                cDraw.drawLineGraph(pBox, cItem.clr, _
                    cItem.values, cScale, 1, cHash.Keys.Count, _
                    first, 0, 0, 2)
                first = False
            Next icount
            txtYTop.Text = FormatNumber(cScale.yMax, 2)
            txtYBottom.Text = FormatNumber(cScale.yMin, 2)

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
        dg1.AutoResizeColumns()
        dg1.Tag = "PCA_" & cmbDataType.Text
    End Sub

    ''' <summary>
    ''' Exports the grid to the first workbook of the shared Excel instance, starting Excel and
    ''' adding a workbook when needed. The sheet name is derived from dg1.Tag; an existing sheet
    ''' with that name is overwritten only after the user agrees, and otherwise a new sheet is
    ''' added.
    ''' </summary>
    Private Sub EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EToolStripMenuItem.Click
        Dim fExcel As New clsGARRERIAExcel
        Dim strSheetName As String
        Try
            If myExcel Is Nothing Then
                myExcel = New Microsoft.Office.Interop.Excel.Application
            End If

            If myExcel.Workbooks.Count = 0 Then
                myExcel.Workbooks.Add()
            End If
            Dim ws As Microsoft.Office.Interop.Excel.Worksheet
            strSheetName = dg1.Tag
            strSheetName = fExcel.convertSheetName(strSheetName)

            For Each ws In myExcel.Workbooks(1).Worksheets
                If ws.Name = strSheetName Then
                    If MsgBox("The sheet " & strSheetName & " already exists; do you want to overwrite the data?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    Call fExcel.exportDataGridViewToExcel(myExcel, ws, dg1)
                    Me.Cursor = Cursors.Arrow

                    Exit Sub
                End If
            Next ws

            ws = myExcel.Workbooks(1).Worksheets.Add
            ws.Name = strSheetName
            Me.Cursor = Cursors.WaitCursor
            Call fExcel.exportDataGridViewToExcel(myExcel, ws, dg1)
        Catch ex As Exception
            ' Messages containing this code get the hint about Excel being busy instead of the
            ' plain error text.
            If ex.Message.Contains("80010001") Then
                MsgBox("Excel is busy.  Please make sure you are not editing a cell in Excel and that no dialog boxes are open, and try again.  The system error message was: " & ex.Message, MsgBoxStyle.Critical)
            Else
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
            End If
        End Try

        ' Reached both after success and after a caught error, so the arrow cursor comes back in
        ' either case.
        Me.Cursor = Cursors.Arrow
    End Sub


    Private Sub tsMenuPasteData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMenuPasteData.Click
        ' Errors raised during the paste, such as a row with fewer tab fields than the header, are
        ' reported here.
        Try
            pasteMyData()
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub pasteMyData()
        'This procedure expects to be fed a datagridview where the first column
        ' is a date and the remaining columns are data series.
        ' The data series must have names in the first row, and the first row can
        ' not be a date (otherwise, how would we know the name of the data series).

        If Not Clipboard.ContainsText Then

            setlabeltext(lblStatus, "The clipboard is empty", Color.Red, Color.Yellow)
            Exit Sub
        End If

        Dim strarray As String()
        Dim i As Integer
        Dim k As Integer
        Dim u As Integer
        Dim iCommaCount As Integer
        Dim iNumRows As Integer
        Dim strData As String
        Dim tArr As String()
        Dim blanks As Integer
        Dim j As Integer

        strData = Clipboard.GetText()
        ' The clipboard text is split on Environment.NewLine and blank lines after the header are
        ' counted out: a header, 10 data rows and a trailing newline give 12 pieces with upper
        ' bound 11 and one blank, so iNumRows is 10.
        strarray = Split(strData, Environment.NewLine)
        iNumRows = UBound(strarray)
        blanks = 0
        For i = iNumRows To 1 Step -1
            If strarray(i).Trim.Length = 0 Then
                blanks = blanks + 1
            End If
        Next i
        iNumRows = iNumRows - blanks

        If iNumRows < 3 Then
            MsgBox("Invalid data format. The first column must consist of dates.  Each other column must contain your data.  The first row must contain the name of the series.  There must be at least 3 rows of data", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim iNumCols As Integer

        tArr = Split(strarray(0), vbTab)
        ' iNumCols is the upper bound of the header fields, which is the number of series after
        ' the date column; a date column plus one series gives 1 and is rejected, so at least two
        ' series are required.
        iNumCols = tArr.GetUpperBound(0)
        If iNumCols <= 1 Then
            MsgBox("Invalid data format. The first column must consist of dates.  Each other column must contain your data.  The first row must contain the name of the series", MsgBoxStyle.Information)
            Exit Sub
        End If

        'Check for formatting errors

        For i = 1 To iNumCols

            If tArr(i).Trim = "" Then
                MsgBox("Invalid format.  The series names must be in the first row, starting in the second column (the first column is reserved for dates)", MsgBoxStyle.Information)

                Exit Sub
            End If
            ' Each name is compared with every later name, so any repeat is caught.
            For j = i + 1 To iNumCols
                If tArr(i) = tArr(j) Then
                    MsgBox("Invalid format.  The series names must be unique.  You have a repeated name", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next j
        Next i


        If Not myData Is Nothing Then
            If MsgBox("You have already pasted in data.  Do you want to clear the existing data?  If you say yes, the existing data will be cleared", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        
        myData = New clsGARRERIAHashList
        Dim nameArray As New List(Of String)

        Dim cItem As itemData
        For i = 1 To iNumCols
            cItem = New itemData
            cItem.clr = garreriaCommon.getPieColor(i)
            cItem.strTicker = tArr(i)
            ' Pasted items are flagged as loaded, so plots, statistics and PCA use them without
            ' any download.
            cItem.boolHaveData = True

            ReDim cItem.values(iNumRows)
            ReDim cItem.strDates(iNumRows)
            myData.add(cItem.strTicker, cItem)
            nameArray.Add(cItem.strTicker)
        Next i

        ' Row i of the clipboard fills index i of every series, and the first tab field becomes
        ' the date for all of them.
        For i = 1 To iNumRows
            If strarray(i) <> "" Then
                tArr = Split(strarray(i), vbTab)
                For k = 0 To nameArray.Count - 1
                    CType(myData.item(nameArray.Item(k)), itemData).strDates(i) = tArr(0)
                    CType(myData.item(nameArray.Item(k)), itemData).values(i) = myToSingle(tArr(k + 1))

                Next k
            End If
        Next i

        ' The first two clipboard slots are reused to hold the first and last date strings for the
        ' checks below.
        strarray(0) = CType(myData.item(nameArray.Item(0)), itemData).strDates(1)
        strarray(1) = CType(myData.item(nameArray.Item(0)), itemData).strDates(iNumRows)

        Dim startDate As Date
        Dim endDate As Date

        If Not Date.TryParse(strarray(0), startDate) Or Not Date.TryParse(strarray(1), endDate) Then
            MsgBox("Invalid data format. The first column must consist of dates starting in the second row. ", MsgBoxStyle.Information)
            Exit Sub

        End If

        'if the data are descending, reverse the order of the data
        If Date.Compare(startDate, endDate) > 0 Then
            u = nameArray.Count - 1
            For k = 0 To u
                ' Reversal covers indices 1 to iNumRows, so the unused slot 0 stays where it is.
                Array.Reverse(CType(myData.item(nameArray.Item(k)), itemData).strDates, 1, iNumRows)
                Array.Reverse(CType(myData.item(nameArray.Item(k)), itemData).values, 1, iNumRows)

            Next k

        End If
        ' The category combo is rebuilt with the pasted series first; setDataItems then appends
        ' the rate categories and selects index 0, which makes myData the active list.
        cmbDataType.Items.Clear()
        Dim cmx As comboBoxItems

        cmx = New comboBoxItems
        cmx.strItem = cMyData
        cmx.itemData = 1
        cmbDataType.Items.Add(cmx)
        Call setDataItems()
    End Sub
End Class
