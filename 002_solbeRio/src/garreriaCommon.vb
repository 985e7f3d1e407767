Imports System.Globalization
Imports System.IO
Imports System.Net

''' <summary>
''' Helpers shared by the program and its installer (LordeRel reaches them through its reference
''' to solbeRio): server path and proxies, labels and message boxes, tolerant conversions, grid
''' copy and find, chart colours, downloads and the compressed .txtvt file format.
''' </summary>
Public Module garreriaCommon
    ' Server root, ending in "/".
    Public strGARRERIAPath As String
    ' Exactly one of the two is set when the user chose a proxy; downLoadFile and
    ' downloadTextFile hand on whichever they are given, and this choice when given none.
    Public myProxy As WebProxy
    Public myWebProxy As IWebProxy
    ' Set by modRTCommon.initializeCommonVariables; numbers and dates are read in this culture.
    Public serverCultureName As String
    Public serverCultureInfo As CultureInfo

#Region " User interface "
    Public Sub setlabeltext(ByVal lbl As Label, ByVal strText As String, ByVal backColor As Color, ByVal foreColor As Color)
        lbl.Text = strText
        lbl.BackColor = backColor
        lbl.ForeColor = foreColor
        lbl.Refresh()
    End Sub

    Public Function myMsgBox(ByVal prompt As String, Optional ByVal style As MsgBoxStyle = MsgBoxStyle.OkOnly) As MsgBoxResult
        Return MsgBox(prompt, style)
    End Function

    ''' <summary>
    ''' Minimises every other visible window of the program and returns their states for
    ''' showOtherWindows.
    ''' </summary>
    Public Function hideOtherWindows(ByVal frm As Form) As Dictionary(Of Form, FormWindowState)
        Dim states As New Dictionary(Of Form, FormWindowState)
        For Each f As Form In Application.OpenForms
            If f IsNot frm AndAlso f.Visible Then states.Add(f, f.WindowState)
        Next
        For Each f As Form In states.Keys
            f.WindowState = FormWindowState.Minimized
        Next
        Return states
    End Function

    Public Sub showOtherWindows(ByVal states As Dictionary(Of Form, FormWindowState))
        For Each f As Form In states.Keys
            If Not f.IsDisposed Then f.WindowState = states(f)
        Next
    End Sub

    ''' <summary>
    ''' Enables every window of the program again. Called after each modal dialog that can end by
    ''' hiding itself: Mono then leaves the program's other windows disabled.
    ''' </summary>
    Public Sub enableWindows()
        For Each f As Form In Application.OpenForms
            f.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' The drop-down list is made wide enough for the longest item.
    ''' </summary>
    Public Sub autoSizeComboBox(ByVal cmb As ComboBox)
        Dim width As Integer = cmb.Width
        For Each item As Object In cmb.Items
            width = Math.Max(width, TextRenderer.MeasureText(cmb.GetItemText(item), cmb.Font).Width + SystemInformation.VerticalScrollBarWidth)
        Next
        cmb.DropDownWidth = width
    End Sub

    ''' <summary>
    ''' Goes to the address typed in the combo, which keeps the list of visited addresses.
    ''' </summary>
    Public Sub navigateBrowser(ByVal wb As WebBrowser, ByVal cmb As ComboBox)
        Dim url As String = cmb.Text.Trim
        If url = "" Then Exit Sub
        If Not cmb.Items.Contains(url) Then cmb.Items.Add(url)
        wb.Navigate(url)
    End Sub

    ''' <summary>
    ''' After a page loads, the combo shows its address and lists it.
    ''' </summary>
    Public Sub browserNavigated(ByVal wb As WebBrowser, ByVal cmb As ComboBox)
        If wb.Url Is Nothing Then Exit Sub
        Dim url As String = wb.Url.ToString
        If Not cmb.Items.Contains(url) Then cmb.Items.Add(url)
        cmb.Text = url
    End Sub
#End Region

#Region " Conversions "
    ''' <summary>
    ''' Nothing, DBNull, "" and text that is no number give 0; text is read in serverCultureInfo.
    ''' </summary>
    Private Function toNumber(ByVal value As Object) As Double
        Dim result As Double
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        If TypeOf value Is String Then
            If Double.TryParse(CStr(value).Trim, NumberStyles.Any, serverCultureInfo, result) Then Return result
            Return 0
        End If
        Try
            Return Convert.ToDouble(value, serverCultureInfo)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function myToSingle(ByVal value As Object) As Single
        Return CSng(toNumber(value))
    End Function

    Public Function myToDouble(ByVal value As Object) As Double
        Return toNumber(value)
    End Function

    Public Function myToInteger(ByVal value As Object) As Integer
        Try
            Return CInt(toNumber(value))
        Catch ex As OverflowException
            Return 0
        End Try
    End Function

    Public Function myToString(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Convert.ToString(value, serverCultureInfo)
    End Function

    ''' <summary>
    ''' Reads the date in the given culture; text that is no date there is read as CDate reads it.
    ''' </summary>
    Public Function myCDate(ByVal strDate As String, ByVal ci As CultureInfo) As Date
        Dim result As Date
        If Date.TryParse(strDate, ci, DateTimeStyles.None, result) Then Return result
        Return CDate(strDate)
    End Function

    Public Function myIsDate(ByVal strDate As String, ByVal ci As CultureInfo) As Boolean
        Dim result As Date
        Return Date.TryParse(strDate, ci, DateTimeStyles.None, result)
    End Function

    ''' <summary>
    ''' Returns the text before strSep and removes it and strSep from strText. Without strSep the
    ''' whole text is returned and strText is left empty.
    ''' </summary>
    Public Function StripToChar(ByRef strText As String, ByVal strSep As String) As String
        Dim n As Integer = strText.IndexOf(strSep, StringComparison.Ordinal)
        Dim strToken As String
        If n < 0 Then
            strToken = strText
            strText = ""
        Else
            strToken = strText.Substring(0, n)
            strText = strText.Substring(n + strSep.Length)
        End If
        Return strToken
    End Function

    ''' <summary>
    ''' Rebuilds a sheet's cells from the cell part of clsGARRERIAExcel.mtrxToString's text: every
    ''' cell, row by row, follows a Chr(31). The matrix is 1-based, as Range.Value returns it;
    ''' cells missing from the text are "".
    ''' </summary>
    Public Function createMatrix(ByVal nRows As Integer, ByVal nCols As Integer, ByVal strCells As String) As String(,)
        Dim mtrx(nRows, nCols) As String
        Dim cells() As String = Split(strCells, Chr(31))
        Dim k As Integer = 0
        For iRow As Integer = 1 To nRows
            For iColumn As Integer = 1 To nCols
                k += 1
                If k <= cells.GetUpperBound(0) Then mtrx(iRow, iColumn) = cells(k) Else mtrx(iRow, iColumn) = ""
            Next
        Next
        Return mtrx
    End Function
#End Region

#Region " Grids "
    ''' <summary>
    ''' The common grid set-up. Without boolAddRows there is no new-row line, so every row holds
    ''' data. Users cannot type into cells; code writes them.
    ''' </summary>
    Public Sub initializeDataGridView(ByVal dg As DataGridView, ByVal boolAddRows As Boolean)
        With dg
            .AllowUserToAddRows = boolAddRows
            .AllowUserToDeleteRows = boolAddRows
            .ReadOnly = True
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .DefaultCellStyle.BackColor = Color.LightYellow
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .BackgroundColor = Color.LightGray
        End With
    End Sub

    ''' <summary>
    ''' Copies the selection as Ctrl+C does, with headers as the grid's own copy mode says.
    ''' </summary>
    Public Sub datagridCtrlC(ByVal dg As DataGridView)
        copySelection(dg, dg.ClipboardCopyMode)
    End Sub

    Public Sub grdCopySelection(ByVal dg As DataGridView)
        copySelection(dg, DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText)
    End Sub

    Public Sub grdCopySelectionNoHeaders(ByVal dg As DataGridView)
        copySelection(dg, DataGridViewClipboardCopyMode.EnableWithoutHeaderText)
    End Sub

    Public Sub datagridCopyAll(ByVal dg As DataGridView)
        grdCopyAll(dg, DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText)
    End Sub

    ''' <summary>
    ''' SelectAll replaces the user's selection in the grid.
    ''' </summary>
    Public Sub grdCopyAll(ByVal dg As DataGridView, ByVal mode As DataGridViewClipboardCopyMode)
        dg.SelectAll()
        copySelection(dg, mode)
    End Sub

    Private Sub copySelection(ByVal dg As DataGridView, ByVal mode As DataGridViewClipboardCopyMode)
        Dim oldMode As DataGridViewClipboardCopyMode = dg.ClipboardCopyMode
        dg.ClipboardCopyMode = mode
        Dim data As DataObject = dg.GetClipboardContent
        dg.ClipboardCopyMode = oldMode
        If data IsNot Nothing Then
            Clipboard.Clear()
            Clipboard.SetDataObject(data)
        End If
    End Sub

    ''' <summary>
    ''' Selects the first row with a cell in columns fromCol to toCol that starts with strFind and
    ''' returns the status text to show.
    ''' </summary>
    Public Function grdFind(ByVal strFind As String, ByVal dg As DataGridView, ByVal boolMatchCase As Boolean, ByVal fromCol As Integer, ByVal toCol As Integer) As String
        Return findInGrid(strFind, dg, boolMatchCase, fromCol, toCol, False)
    End Function

    ''' <summary>
    ''' As grdFind, for strFind anywhere in a cell.
    ''' </summary>
    Public Function grdFindMiddle(ByVal strFind As String, ByVal dg As DataGridView, ByVal boolMatchCase As Boolean, ByVal fromCol As Integer, ByVal toCol As Integer) As String
        Return findInGrid(strFind, dg, boolMatchCase, fromCol, toCol, True)
    End Function

    Private Function findInGrid(ByVal strFind As String, ByVal dg As DataGridView, ByVal boolMatchCase As Boolean, ByVal fromCol As Integer, ByVal toCol As Integer, ByVal boolAnywhere As Boolean) As String
        Dim strLook As String = If(boolMatchCase, strFind, strFind.ToLower)
        For iRow As Integer = 0 To dg.RowCount - 1
            For iColumn As Integer = fromCol To toCol
                Dim strCell As String = myToString(dg.Item(iColumn, iRow).Value)
                If Not boolMatchCase Then strCell = strCell.ToLower
                If strCell.StartsWith(strLook) OrElse (boolAnywhere AndAlso strCell.Contains(strLook)) Then
                    dg.ClearSelection()
                    dg.CurrentCell = dg.Item(iColumn, iRow)
                    dg.Rows(iRow).Selected = True
                    Return "Found " & myToString(dg.Item(iColumn, iRow).Value) & " in row " & (iRow + 1).ToString
                End If
            Next
        Next
        Return "Unable to find " & strFind
    End Function

    Public Sub set_gridText(ByVal dg As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        gridText(dg, row, col) = text
    End Sub
#End Region

#Region " Colours "
    Private ReadOnly pieColors() As Color = {Color.RoyalBlue, Color.Crimson, Color.ForestGreen, Color.Orange, _
        Color.MediumPurple, Color.Turquoise, Color.Gold, Color.SaddleBrown, Color.HotPink, Color.SlateGray, _
        Color.YellowGreen, Color.Navy, Color.Tomato, Color.Teal, Color.Orchid, Color.Olive}

    ''' <summary>
    ''' A fixed colour for each series index; the list repeats after its last colour.
    ''' </summary>
    Public Function getPieColor(ByVal i As Integer) As Color
        Return pieColors(Math.Abs(i) Mod pieColors.Length)
    End Function

    ''' <summary>
    ''' Each of red, green and blue less by amount (0 to 255), not below 0.
    ''' </summary>
    Public Function getDarkColor(ByVal c As Color, ByVal amount As Integer) As Color
        Return Color.FromArgb(c.A, Math.Max(c.R - amount, 0), Math.Max(c.G - amount, 0), Math.Max(c.B - amount, 0))
    End Function

    ''' <summary>
    ''' Each of red, green and blue more by amount (0 to 255), not above 255.
    ''' </summary>
    Public Function getLightColor(ByVal c As Color, ByVal amount As Integer) As Color
        Return Color.FromArgb(c.A, Math.Min(c.R + amount, 255), Math.Min(c.G + amount, 255), Math.Min(c.B + amount, 255))
    End Function
#End Region

#Region " Files and network "
    Private Function newWebClient(ByVal proxy As WebProxy, ByVal webProxy As IWebProxy) As WebClient
        Dim wc As New WebClient
        If proxy Is Nothing AndAlso webProxy Is Nothing Then
            proxy = myProxy
            webProxy = myWebProxy
        End If
        If proxy IsNot Nothing Then
            wc.Proxy = proxy
        ElseIf webProxy IsNot Nothing Then
            wc.Proxy = webProxy
        End If
        Return wc
    End Function

    ''' <summary>
    ''' Saves url to strTarget, making its folder if needed; True on success. A failed download
    ''' leaves no file behind.
    ''' </summary>
    Public Function downLoadFile(ByVal url As String, ByVal strTarget As String, ByVal proxy As WebProxy, ByVal webProxy As IWebProxy) As Boolean
        Try
            Dim n As Integer = strTarget.LastIndexOfAny({"\"c, "/"c})
            If n > 0 Then Directory.CreateDirectory(strTarget.Substring(0, n))
            Using wc As WebClient = newWebClient(proxy, webProxy)
                wc.DownloadFile(url, strTarget)
            End Using
            Return True
        Catch ex As Exception
            Try
                If File.Exists(strTarget) Then File.Delete(strTarget)
            Catch ex2 As Exception
            End Try
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The text at url; a failed download reaches the caller.
    ''' </summary>
    Public Function downloadTextFile(ByVal url As String, ByVal proxy As WebProxy, ByVal webProxy As IWebProxy) As String
        Using wc As WebClient = newWebClient(proxy, webProxy)
            wc.Encoding = System.Text.Encoding.UTF8
            Return wc.DownloadString(url)
        End Using
    End Function

    ''' <summary>
    ''' The file's text, or "" when it can't be read.
    ''' </summary>
    Public Function readFile(ByVal strPath As String) As String
        Try
            Return File.ReadAllText(strPath)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Sub writeStringToFile(ByVal strText As String, ByVal strPath As String)
        File.WriteAllText(strPath, strText)
    End Sub

    ''' <summary>
    ''' The .txtvt format: the text's zlib stream in Base64, so it stays text.
    ''' </summary>
    Public Function Compress(ByVal strText As String) As String
        Return Convert.ToBase64String(Ionic.Zlib.ZlibStream.CompressString(strText))
    End Function

    ''' <summary>
    ''' "" for text that is not in the .txtvt format.
    ''' </summary>
    Public Function Decompress(ByVal strText As String) As String
        Try
            Return Ionic.Zlib.ZlibStream.UncompressString(Convert.FromBase64String(strText))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The program's temporary folder, ending in "\", when a file can be written there; else "".
    ''' </summary>
    Public Function tempWriteAccess() As String
        Dim strFolder As String = tempFilePath & "vt\"
        Try
            If Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
            File.WriteAllText(strFolder & "tmp.txt", "text")
            Return strFolder
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True when the address answers within 3 seconds.
    ''' </summary>
    Public Function websiteAvailable(ByVal url As String) As Boolean
        Try
            Dim request As WebRequest = WebRequest.Create(url)
            request.Timeout = 3000
            request.GetResponse.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the program's server answers.
    ''' </summary>
    Public Function isInternetConnected() As Boolean
        Return websiteAvailable(strGARRERIAPath)
    End Function

    ''' <summary>
    ''' The link time stamped in the executable's PE header (seconds since 1970, UTC), as local
    ''' time.
    ''' </summary>
    Public Function RetrieveLinkerTimestamp(ByVal strPath As String) As Date
        Dim b(2047) As Byte
        Using s As New FileStream(strPath, FileMode.Open, FileAccess.Read)
            s.Read(b, 0, b.Length)
        End Using
        Dim peOffset As Integer = BitConverter.ToInt32(b, &H3C)
        Dim seconds As UInteger = BitConverter.ToUInt32(b, peOffset + 8)
        Return New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(seconds).ToLocalTime
    End Function
#End Region
End Module
