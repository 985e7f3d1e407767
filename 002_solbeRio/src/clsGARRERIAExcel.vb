Imports System.Diagnostics
Imports System.Windows.Forms
Imports Microsoft.Office.Interop


Public Class clsGARRERIAExcel


    ''' <summary>
    ''' wBooks is 1-based and parallel to the combo items. nBooks is both the count and the last
    ''' used index.
    ''' </summary>
    Private wBooks() As Excel.Workbook
    Private nBooks As Integer
#Region "Functions to retrieve Excel objects when one has been started by the user"
    Public Function openExcelFromFile(ByVal filePath As String, ByRef exlCombo As ComboBox) As Boolean
        ' **************************************************************************
        ' ** Start a new Excel.Application object and open the file in it
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        Try
            'Start a new Excel.Application object.
            Dim xlApp As Excel.Application
            xlApp = New Excel.ApplicationClass()
            ' 'Make Excel visible.
            xlApp.Visible = True

            nBooks += 1
            ReDim Preserve wBooks(nBooks)
            xlApp.Visible = True
            wBooks(nBooks) = xlApp.Workbooks.Open(filePath)

            exlCombo.Items.Add(wBooks(nBooks).Name)
            exlCombo.SelectedIndex = 0
            Return True
        Catch ex As Exception
            myMsgBox(ex.Message)
            Return False

        End Try

    End Function

    Public Function excelResponding() As Boolean
        Dim procs() As Process   'gets the running Excel processes
        Dim lastProc As Integer
        Dim i As Integer
        procs = Process.GetProcessesByName("excel")
        ' UBound of an empty array is -1, so -1 means no Excel process exists.
        lastProc = UBound(procs) ' if none, then must start one
        If lastProc = -1 Then
            ' It hasn't been started yet
            Return False ' First instance
        End If

        ' A single non-responding Excel process makes the whole check fail, even if the workbook
        ' in use belongs to another process.
        For i = 0 To lastProc
            If Not procs(i).Responding Then
                Return False
            End If
        Next

        Return True

    End Function

    Public Function getExcelObject(ByRef exlCombo As ComboBox) As Boolean
        ' **************************************************************************
        ' ** This procedure looks through the ROT to find the open Excel
        ' ** workbooks and lists them in the combo box.
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 

        Dim i As Integer
        Dim objID() As Runtime.InteropServices.ComTypes.IMoniker

        ' Declare variables
        Dim objROT As Runtime.InteropServices.ComTypes.IRunningObjectTable
        ' Initialize variables
        objROT = Nothing

        Dim result As Integer = Win32API.GetRunningObjectTable(0, objROT)
        Dim objEnumMoniker As Runtime.InteropServices.ComTypes.IEnumMoniker = Nothing

        ' 0 if successful
        ' 'Get the enumerator for the ROT.
        objROT.EnumRunning(objEnumMoniker)
        ' Reset enumerator to beginning
        objEnumMoniker.Reset()

        ' 'Allocate memory for one moniker.
        ReDim objID(1)
        ' The count restarts at zero because the combo is rebuilt below. Entries from slot 1 up
        ' are then overwritten in the same order as the combo items.
        nBooks = 0
        exlCombo.Items.Clear()
        ' Next returns 0 (S_OK) while it still fetches a moniker, so the loop ends once the
        ' running object table has been fully enumerated.
        Do While objEnumMoniker.Next(1, objID, i) = 0
            Dim objAdr As Object
            Dim objBC As Runtime.InteropServices.ComTypes.IBindCtx = Nothing
            ' GetDisplayName needs a bind context, so one is created for each moniker.
            Dim result2 As Integer = Win32API.CreateBindCtx(0, objBC)
            ' Create context
            Dim strName As String = Nothing
            objID(0).GetDisplayName(objBC, Nothing, strName)
            ' Get display name

            ' 'Dereference outstanding object pointers.
            objAdr = Nothing
            objROT.GetObject(objID(0), objAdr)
            Try

                ' objAdr is late bound. Entries without a parent.name member throw here, and the
                ' empty Catch skips them, so anything that is not an Excel object is silently left
                ' out.
                Dim s1 As String = objAdr.parent.name.ToString
                If InStr(objAdr.parent.name, "Microsoft Excel") > 0 Then
                    ' Display names containing "XLA" in any case, or "!{", are skipped. Only these
                    ' are listed.
                    If InStr(strName.ToUpper, "XLA") = 0 And InStr(strName, "!{") = 0 Then
                        ' only accept real excel workbooks
                        nBooks += 1
                        ' Preserve keeps the books already found in this scan. The array always
                        ' grows to exactly nBooks + 1 slots.
                        ReDim Preserve wBooks(nBooks)
                        wBooks(nBooks) = objAdr
                        exlCombo.Items.Add(strName)
                    End If
                End If

            Catch ex As Exception

            End Try

        Loop

        ' When nothing is found the combo stays empty and SelectedIndex is left untouched, because
        ' setting it to 0 on an empty list would throw.
        If nBooks = 0 Then
            Return False
        End If
        exlCombo.SelectedIndex = 0
        Return True

    End Function
    Public Function setBook(ByVal cmbBooks As ComboBox) As Excel.Workbook
        ' **************************************************************************
        ' ** Set the active book to the one selected by the user
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        Dim BookNumber As Integer
        If cmbBooks.Items.Count = 0 Then
            Return Nothing ' too early
        End If
        BookNumber = cmbBooks.SelectedIndex
        If BookNumber < 0 Then
            BookNumber = 0
        End If

        ' Slot 0 of wBooks is never filled, so combo index 0 maps to wBooks(1), index 1 to
        ' wBooks(2), and so on. With no selection, the first workbook is used.
        Return wBooks(BookNumber + 1)

    End Function

    Public Function columnLetter(ByVal columnNumber As Integer) As String
        ' **************************************************************************
        ' ** Return the column Letter from a column number
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 

        If columnNumber >= 256 Or columnNumber < 1 Then
            Return ""   ' error
        End If

        If columnNumber > 26 Then
            ' Two letters for columns 27 to 255. For example, 28 gives (27\26)+64 = "A" and (27
            ' Mod 26)+65 = "B", so "AB". Likewise 52 gives "AZ".
            Return CStr(Chr((columnNumber - 1) \ 26 + 64)) + CStr(Chr(((columnNumber - 1) Mod 26) + 65))
        End If

        Return CStr(Chr(columnNumber + 64))

    End Function
    Public Function getFontStringFromExcel(ByVal objExcelSheet As Excel.Worksheet, ByVal strExcelRange As String, _
    ByRef strText As String) As Boolean
        ' **************************************************************************
        ' ** Extract the font information from Excel
        ' ** and format it in a string 
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        Dim rng As Excel.Range

        Dim iRow As Integer
        Dim nrows As Integer
        Dim iColumn As Integer
        Dim ncols As Integer
        ' A missing sheet returns the default False and leaves strText unchanged.
        If objExcelSheet Is Nothing Then
            Exit Function
        End If

        strText = ""
        Try
            rng = objExcelSheet.Range(strExcelRange)
            nrows = rng.Rows.Count
            ncols = rng.Columns.Count
            Dim textStr As New System.Text.StringBuilder
            For iRow = 1 To nrows
                For iColumn = 1 To ncols


                    ' Each cell starts with Chr(31) and ends with a trailing "|". For example,
                    ' "<31>6|11|True|False|Arial|" is one cell. Cells run row by row.
                    textStr.Append(Chr(31))
                    textStr.Append(myToString(rng.Cells(iRow, iColumn).interior.colorindex))
                    textStr.Append("|")
                    textStr.Append(myToString(rng.Cells(iRow, iColumn).font.size))
                    textStr.Append("|")
                    textStr.Append(myToString(rng.Cells(iRow, iColumn).font.bold))
                    textStr.Append("|")
                    textStr.Append(myToString(rng.Cells(iRow, iColumn).font.italic))
                    textStr.Append("|")
                    textStr.Append(myToString(rng.Cells(iRow, iColumn).font.name))
                    textStr.Append("|")


                Next iColumn

            Next iRow

            strText = textStr.ToString
            textStr = Nothing
            Return True


        Catch ex As Exception
            Return False
        End Try

    End Function


    Public Function convertSheetName(ByVal sheetName As String) As String
        sheetName = sheetName.Replace(":", "_")
        sheetName = sheetName.Replace("\", "_")
        sheetName = sheetName.Replace("/", "_")
        sheetName = sheetName.Replace("?", "_")
        sheetName = sheetName.Replace("*", "_")
        sheetName = sheetName.Replace("[", "_")
        sheetName = sheetName.Replace("]", "_")
        sheetName = sheetName.Replace("&", "_")

        ' Characters Excel rejects in sheet names, plus "&", are replaced. The name is cut to 30
        ' characters, within Excel's 31-character limit.
        If sheetName.Length > 30 Then
            sheetName = sheetName.Substring(0, 30)
        End If
        Return sheetName

    End Function

    Public Sub exportDataGridViewToExcel(ByVal wapp As Excel.Application, ByVal wSheet As Excel.Worksheet, ByVal grd As Object)
        ' **************************************************************************
        ' ** Copy the grid to Excel
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        If boolDemoVersion Then
            myMsgBox("You cannot export in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim vTitles(,) As Object
        Dim j As Integer
        Dim rng As String

        Try
            ' The late-bound grid exposes Rows, Cols and get_TextMatrix. Row 0 holds its header
            ' texts, so the array is Rows x Cols with no extra row.
            ReDim vTitles(grd.Rows - 1, grd.Cols - 1)
            For j = 0 To grd.Cols - 1
                vTitles(0, j) = grd.get_TextMatrix(0, j)
            Next
            ' The top-left header cell is overwritten with the export date.
            vTitles(0, 0) = "As of " + Now().ToShortDateString

            For i As Integer = 1 To grd.Rows - 1
                For j = 0 To grd.Cols - 1
                    vTitles(i, j) = grd.get_TextMatrix(i, j)
                Next
            Next
            ' For example, 3 columns and 10 rows give "A1:C10", the same size as vTitles.
            rng = "A1:" + exlColLetter(grd.Cols) + grd.Rows.ToString
            wSheet.Range(rng).value = vTitles

            wapp.Visible = True
            wSheet.UsedRange.EntireColumn.AutoFit()
            ' This hands the instance to the user, so Excel stays open after this program's
            ' references are released.
            wapp.UserControl = True
        Catch ex As Exception
            myMsgBox("Error: " & ex.Message + Environment.NewLine + "An HRESULT Error means that Excel is waiting for user input.  Please switch to Excel, press ESC, and try again", MsgBoxStyle.Critical)
        End Try

    End Sub
    Public Function excelRange(ByVal startRow As Integer, ByVal startCol As String, ByVal lastRow As Integer, ByVal lastCol As String) As String
        ' For example, excelRange(2, "B", 10, "D") gives "B2:D10".
        Return startCol + startRow.ToString + ":" + lastCol + lastRow.ToString
    End Function
    Public Sub exportDataGridViewToExcel(ByVal wapp As Excel.Application, ByVal wSheet As Excel.Worksheet, ByVal grd As DataGridView)
        ' **************************************************************************
        ' ** Copy the grid to Excel
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        If boolDemoVersion Then
            myMsgBox("You cannot export in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim vTitles(,) As Object
        Dim j As Integer
        Dim cell As DataGridViewCell
        Dim row As DataGridViewRow
        Dim rng As String

        Try
            ' The upper bound Rows.Count adds one row at index 0 for the header texts. Data row i
            ' goes to array row i + 1.
            ReDim vTitles(grd.Rows.Count, grd.Columns.Count - 1)
            For j = 0 To grd.Columns.Count - 1
                vTitles(0, j) = grd.Columns(j).HeaderText
            Next
            vTitles(0, 0) = "As of " + Now().ToShortDateString

            For i_Row As Integer = 0 To grd.Rows.Count - 1
                row = grd.Rows(i_Row)

                For j = 0 To row.Cells.Count - 1
                    cell = row.Cells(j)
                    ' Cells whose Value is Nothing stay Nothing and are written to the sheet as
                    ' empty cells.
                    If Not cell.Value Is Nothing Then
                        vTitles(i_Row + 1, j) = cell.Value.ToString
                    End If

                Next

            Next
            ' For example, 4 columns and 9 grid rows give "A1:D10", which covers the header plus
            ' the data.
            rng = "A1:" + exlColLetter(grd.Columns.Count) + (grd.Rows.Count + 1).ToString
            wSheet.Range(rng).value = vTitles

            wapp.Visible = True
            wSheet.UsedRange.EntireColumn.AutoFit()
            wapp.UserControl = True
        Catch ex As Exception
            myMsgBox("Error: " & ex.Message + Environment.NewLine + "An HRESULT Error means that Excel is waiting for user input.  Please switch to Excel, press ESC, and try again", MsgBoxStyle.Critical)
        End Try

    End Sub

    Public Sub setFontFromString(ByVal objExcelSheet As Excel.Worksheet, ByVal strExcelRange As String, ByVal strFont As String)
        ' **************************************************************************
        ' ** set the range to the supplied fonts
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        Dim rng As Excel.Range

        Dim iRow As Integer
        Dim nrows As Integer
        Dim iColumn As Integer
        Dim ncols As Integer
        If objExcelSheet Is Nothing Then
            Exit Sub
        End If
        Try
            rng = objExcelSheet.Range(strExcelRange)
            nrows = rng.Rows.Count
            ncols = rng.Columns.Count
            Dim i As Integer
            Dim fields() As String
            Dim cells() As String
            Dim nLast As Integer
            cells = Split(strFont, Chr(31))
            nLast = UBound(cells)
            i = 0
            For iRow = 1 To nrows
                For iColumn = 1 To ncols
                    i = i + 1
                    ' Element 0 of the split is the text before the first Chr(31), so cell data
                    ' starts at index 1. If the string holds fewer cells than the range, the rest
                    ' of the range keeps its formatting and AutoFit is skipped.
                    If i > nLast Then
                        Exit Sub
                    End If
                    ' Fields are read in the order getFontStringFromExcel writes them:
                    ' colorindex|size|bold|italic|name|.
                    fields = Split(cells(i), "|")
                    rng.Cells(iRow, iColumn).interior.colorindex = myToInteger(fields(0))
                    rng.Cells(iRow, iColumn).font.size = myToDouble(fields(1))
                    ' Only "false" in any case clears bold. Any other value, including an empty
                    ' field, sets it.
                    If myToString(fields(2).ToLower) = "false" Then
                        rng.Cells(iRow, iColumn).font.bold = False
                    Else
                        rng.Cells(iRow, iColumn).font.bold = True
                    End If
                    If myToString(fields(3).ToLower) = "false" Then
                        rng.Cells(iRow, iColumn).font.italic = False
                    Else
                        rng.Cells(iRow, iColumn).font.italic = True
                    End If
                    rng.Cells(iRow, iColumn).font.name = myToString(fields(4))

                Next iColumn

            Next iRow
            rng.EntireColumn.AutoFit()

        Catch ex As Exception

        End Try

    End Sub

    Public Function mtrxToString(ByVal mtrx(,) As Object) As String
        Dim iRow As Integer
        Dim iColumn As Integer

        Dim ncols As Integer
        Dim nrows As Integer
        Dim stringMessage As New System.Text.StringBuilder

        Try

            ' The matrix is expected to be 1-based, as Range.Value returns it. For a 2x3 matrix
            ' the text is "2<28>3<28>" followed by six values, each prefixed with Chr(31).
            nrows = UBound(mtrx)
            ncols = UBound(mtrx, 2)
            stringMessage.Append(nrows)
            stringMessage.Append(Chr(28))
            stringMessage.Append(ncols)
            stringMessage.Append(Chr(28))
            For iRow = 1 To nrows
                For iColumn = 1 To ncols
                    stringMessage.Append(Chr(31))
                    stringMessage.Append(myToString(mtrx(iRow, iColumn)))
                Next
            Next
            Return stringMessage.ToString

        Catch ex As Exception
            Return ""
        End Try


    End Function

    Public Function getMessageStringMatrixFromExcel(ByVal objExcelSheet As Excel.Worksheet, ByVal strExcelRange As String, _
   ByRef strText As String, ByRef mtrx(,) As Object, ByVal boolReportError As Boolean) As Boolean
        ' **************************************************************************
        ' ** Extract the values from an Excel range
        ' ** and format the matrix in a string 
        ' ** Indicate the end of the header values with chr(28)
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 

        Dim iRow As Integer
        Dim iColumn As Integer

        Dim ncols As Integer
        Dim nrows As Integer
        If objExcelSheet Is Nothing Then
            Return False
        End If
        Try
            ' This is checked first so a busy Excel, for example one showing a dialog, is not
            ' called. The call could block or be rejected.
            If Not excelResponding() Then
                ' excel is busy, either changing something, or showing a dialogue
                If boolReportError Then
                    myMsgBox("Error:""Excel is not responding")
                End If
                Return False

            End If
            ' An empty address reads the whole used range.
            Dim v As Object
            If strExcelRange = "" Then
                v = objExcelSheet.UsedRange.Value
            Else
                v = objExcelSheet.Range(strExcelRange).Value
            End If
            If TypeOf v Is Object(,) Then
                mtrx = CType(v, Object(,))
            Else
                mtrx = CType(Array.CreateInstance(GetType(Object), New Integer() {1, 1}, New Integer() {1, 1}), Object(,))
                mtrx(1, 1) = v
            End If

        Catch ex As Exception
            ' Rejected calls and other errors get the same handling. The message is shown only
            ' when boolReportError is set.
            If Not ex.Message.Contains("RPC_E_CALL_REJECTED") And Not ex.Message.Contains("RPC_E_SYS_CALL_FAILED") Then
                ' report the error
                If boolReportError Then
                    myMsgBox("Error: " + ex.Message)
                End If
            Else
                ' Excel rejected the call
                If boolReportError Then
                    myMsgBox("Error: " + ex.Message)
                End If
            End If
            Return False
        End Try

        Dim stringMessage As New System.Text.StringBuilder

        Try

            ' The encoding is the same as mtrxToString.
            nrows = UBound(mtrx)
            ncols = UBound(mtrx, 2)
            stringMessage.Append(nrows)
            stringMessage.Append(Chr(28))
            stringMessage.Append(ncols)
            stringMessage.Append(Chr(28))
            For iRow = 1 To nrows
                For iColumn = 1 To ncols
                    stringMessage.Append(Chr(31))
                    stringMessage.Append(myToString(mtrx(iRow, iColumn)))
                Next
            Next
            strText = stringMessage.ToString
            Return True

        Catch ex As Exception
            strText = ""
            Return False
        End Try

    End Function
    Public Function putMatrixInExcelNew(ByVal objExcelSheet As Excel.Worksheet, ByVal firstRow As Integer, ByVal firstCol As Integer, ByVal mtrx(,) As Object) As Boolean
        ' **************************************************************************
        ' ** set a range to the supplied matrix
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        Dim nrows As Integer = UBound(mtrx)
        Dim ncols As Integer = UBound(mtrx, 2)
        ' adjust for 0 based or 1 based
        If mtrx.GetLowerBound(0) = 0 Then
            nrows = nrows + 1
        End If
        If mtrx.GetLowerBound(1) = 0 Then
            ncols = ncols + 1
        End If
        Try
            ' firstCol must be 1 to 255, the range columnLetter converts.
            objExcelSheet.Range(columnLetter(firstCol) + CStr(firstRow)).Resize(nrows, ncols).Value2 = mtrx
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function
    Public Function putMatrixInExcel(ByVal objExcelSheet As Excel.Worksheet, ByVal firstRow As Integer, ByVal firstCol As Integer, ByVal mtrx(,) As Object) As Boolean
        ' **************************************************************************
        ' ** set a range to the supplied matrix
        ' ** Use By via late binding in a calling module
        ' ***************************************** ********************************** 
        Dim nrows As Integer = UBound(mtrx) + 1
        Dim ncols As Integer = UBound(mtrx, 2) + 1
        Try
            objExcelSheet.Range(columnLetter(firstCol) + CStr(firstRow)).Resize(nrows, ncols).Value2 = mtrx
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function


#End Region
#Region "Common functions regarding cells, columns, rows in Excel"
    Private dtLastSent As DateTime = Now
    Private nSent As Integer = 0

    ''' <summary>
    ''' Returns the last used row in an Excel sheet for a column
    ''' </summary>
    ''' <param name="exlSheet"></param>
    ''' <param name="strCol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getExlLastRow(ByVal exlSheet As Excel.Worksheet, ByVal strCol As String) As Integer
        If strCol = "" Then
            Return exlSheet.UsedRange.Row + exlSheet.UsedRange.Rows.Count - 1
        End If
        ' The search starts at row 65000 and goes up, so data below that row is not found.
        Return exlSheet.Range(strCol + "65000").End(Excel.XlDirection.xlUp).Row
    End Function
    ''' <summary>
    ''' Returns the last used column in an Excel sheet
    ''' </summary>
    ''' <param name="exlSheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getExlLastCol(ByVal exlSheet As Excel.Worksheet) As String
        Dim intCol As Integer
        intCol = exlSheet.UsedRange.Column + exlSheet.UsedRange.Columns.Count - 1
        If intCol > 26 Then
            ' Int truncates the positive quotient, so this matches integer division. For example,
            ' 53 gives "BA".
            Return CStr(Chr(Int((intCol - 1) / 26) + 64)) + CStr(Chr(((intCol - 1) Mod 26) + 65))
        End If
        Return CStr(Chr(intCol + 64))
    End Function
    ''' <summary>
    ''' Convert a column letter to its number, 
    ''' </summary>
    ''' <param name="strCol">String with the column alpha.  Can be lower or uppercase</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function exlColNumber(ByVal strCol As String) As Integer
        strCol = UCase(strCol)
        ' An empty string counts as column 1. Strings of three or more letters reach the end of
        ' the function and return 0.
        If Len(strCol) = 0 Then
            Return 1
        ElseIf Len(strCol) = 1 Then
            Return Asc(strCol) - 64
        ElseIf Len(strCol) = 2 Then
            Dim Col2 As Integer
            Dim Col1 As Integer
            Col1 = Asc(strCol.Substring(0, 1))
            Col2 = Asc(strCol.Substring(1, 1))
            ' For example, "AB" gives (1*26) + 2 = 28.
            Col1 = ((Col1 - 64) * 26)
            Col2 = Col2 - 64
            Return Col1 + Col2
        End If
    End Function
    ''' <summary>
    ''' return the column letter from a number
    ''' </summary>
    ''' <param name="colNum"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function exlColLetter(ByVal colNum As Integer) As String
        If colNum > 26 Then
            Return CStr(Chr(Int((colNum - 1) / 26) + 64)) + CStr(Chr(((colNum - 1) Mod 26) + 65))
        End If
        Return CStr(Chr(colNum + 64))
    End Function
    ''' <summary>
    ''' Returns the column alpha/letter as in spreadsheet with multiple characters
    ''' Max is 16384
    ''' </summary>
    ''' <param name="ColumnNumber">The Column Number in integer</param>
    ''' <returns>The Alpha character of the column.  Could be up to three characters</returns>
    ''' <remarks>Columns past 702 ("ZZ") get three letters, so 703 gives "AAA" and 16384 gives "XFD". Values below 1 or above 16384 return "".</remarks>
    Public Function exlColumnLetter(ByVal ColumnNumber As Integer) As String
        If ColumnNumber <= 0 Then
            Return ""
        End If

        If ColumnNumber > 16384 Then
            Return ""   ' error, greater than max.  Return blank
        End If

        ' 702 is "ZZ", the last two-letter column (26 + 26*26). For example, 703 gives "AAA" and
        ' 16384 gives "XFD".
        If ColumnNumber > 702 Then
            ' 3 digits added in Excel 2007
            Return CStr(Chr(Int((ColumnNumber - 1 - 26 - 676) / 676) Mod 676 + 65)) + _
            CStr(Chr(Int((ColumnNumber - 1 - 26) / 26) Mod 26 + 65)) + CStr(Chr(((ColumnNumber - 1) Mod 26) + 65))

        ElseIf ColumnNumber > 26 Then
            Return CStr(Chr(Int((ColumnNumber - 1) / 26) + 64)) + CStr(Chr(((ColumnNumber - 1) Mod 26) + 65))

        Else
            Return CStr(Chr(ColumnNumber + 64))

        End If

    End Function
#End Region
    ''' <summary>
    ''' Win32API needed by getExcelObject()
    ''' </summary>
    ''' <remarks></remarks>
    Private Class Win32API
        ''' <summary>
        ''' GetRunningObjectTable returns an HRESULT and fills prot. Its first argument is reserved
        ''' and must be 0.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("ole32.dll")> _
        Public Shared Function GetRunningObjectTable(ByVal reserved As Integer, <System.Runtime.InteropServices.Out()> ByRef prot As Runtime.InteropServices.ComTypes.IRunningObjectTable) As Integer
        End Function

        <System.Runtime.InteropServices.DllImport("ole32.dll")> _
        Public Shared Function CreateBindCtx(ByVal reserved As Integer, <System.Runtime.InteropServices.Out()> ByRef ppbc As Runtime.InteropServices.ComTypes.IBindCtx) As Integer
        End Function
    End Class


End Class
