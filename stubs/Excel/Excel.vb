' Stand-in for Microsoft Excel and its interop assembly (Microsoft.Office.Interop.Excel), which
' can't be had here. Excel is a host program and is not rebuilt: these are only the types and
' members the program calls. Cells are kept in memory; a workbook made visible prints one line
' naming its sheets and their used size, where Excel would show them.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlDirection
        xlUp = -4162
    End Enum

    Public Class Application
        Private ReadOnly books As New Workbooks(Me)
        Private isVisible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public Property UserControl As Boolean

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return books
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return isVisible
            End Get
            Set(ByVal value As Boolean)
                isVisible = value
                If value Then books.showAll()
            End Set
        End Property
        Public Sub Quit()
            books.clear()
            isVisible = False
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly owner As Application
        Private ReadOnly books As New List(Of Workbook)

        Friend Sub New(ByVal app As Application)
            owner = app
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return books.Count
            End Get
        End Property
        ''' <summary>1-based, as in Excel.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Workbook
            Get
                Return books(CInt(index) - 1)
            End Get
        End Property
        Public Function Add() As Workbook
            Return addBook("Book" & (books.Count + 1))
        End Function
        ''' <summary>
        ''' Opens a file or an address. Nothing of its content is read (there is no Excel to read
        ''' it): the workbook is named after the file and holds one empty sheet. A missing file or
        ''' an address that doesn't answer throws, as Excel does; an address is fetched like any
        ''' download of the program.
        ''' </summary>
        Public Function Open(ByVal Filename As String) As Workbook
            Dim name As String
            If Filename Like "http*://*" Then
                Using client As New System.Net.WebClient()
                    client.DownloadData(Filename)
                End Using
                name = System.IO.Path.GetFileName(New Uri(Filename).LocalPath)
            Else
                If Not System.IO.File.Exists(Filename) Then Throw New System.IO.FileNotFoundException("'" & Filename & "' could not be found.", Filename)
                name = System.IO.Path.GetFileName(Filename.Replace("\", "/"))
            End If
            Dim wb As Workbook = addBook(name)
            If owner.Visible Then wb.show()
            Return wb
        End Function
        Private Function addBook(ByVal name As String) As Workbook
            Dim wb As New Workbook(name, Me, owner)
            wb.Worksheets.Add()
            books.Add(wb)
            Return wb
        End Function
        Friend Sub remove(ByVal wb As Workbook)
            books.Remove(wb)
        End Sub
        Friend Sub clear()
            books.Clear()
        End Sub
        Friend Sub showAll()
            For Each wb As Workbook In books
                wb.show()
            Next
        End Sub
    End Class

    Public Class Workbook
        Private ReadOnly books As Workbooks
        Private ReadOnly owner As Application
        Public ReadOnly Property Name As String
        Public ReadOnly Property Worksheets As New Sheets

        Friend Sub New(ByVal bookName As String, ByVal parent As Workbooks, ByVal app As Application)
            Name = bookName
            books = parent
            owner = app
        End Sub
        Public Sub Activate()
            If owner.Visible Then show()
        End Sub
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            books.remove(Me)
        End Sub
        ''' <summary>What Excel would show: the book, its sheets and their used size.</summary>
        Friend Sub show()
            Dim parts As New List(Of String)
            For Each ws As Worksheet In Worksheets
                Dim used As Range = ws.UsedRange
                parts.Add(ws.Name & " (" & used.Rows.Count & "x" & used.Columns.Count & ")")
            Next
            Console.WriteLine("Excel stand-in: workbook " & Name & ": " & String.Join(", ", parts))
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly list As New List(Of Worksheet)

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        ''' <summary>1-based, as in Excel; returned As Object as Excel does.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Object
            Get
                Return list(CInt(index) - 1)
            End Get
        End Property
        ''' <summary>A new sheet before the first one, as Excel adds it; returned As Object as Excel does.</summary>
        Public Function Add() As Object
            Dim n As Integer = list.Count + 1
            While list.Exists(Function(s) s.Name = "Sheet" & n)
                n += 1
            End While
            Dim ws As New Worksheet("Sheet" & n)
            list.Insert(0, ws)
            Return ws
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Private Const maxRows As Integer = 1048576, maxCols As Integer = 16384
        Private ReadOnly cellValues As New Dictionary(Of Long, Object)
        Public Property Name As String

        Friend Sub New(ByVal sheetName As String)
            Name = sheetName
        End Sub
        Friend Function getCell(ByVal row As Integer, ByVal col As Integer) As Object
            Dim v As Object = Nothing
            cellValues.TryGetValue(CLng(row) * 100000L + col, v)
            Return v
        End Function
        ''' <summary>Nothing or "" empties the cell, as in Excel.</summary>
        Friend Sub setCell(ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
            If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                cellValues.Remove(CLng(row) * 100000L + col)
            Else
                cellValues(CLng(row) * 100000L + col) = value
            End If
        End Sub
        ''' <summary>An A1-style address: "B3" or "A1:C4".</summary>
        Public Function Range(ByVal Cell1 As Object) As Range
            Dim parts() As String = CStr(Cell1).Replace("$", "").Split(":"c)
            Dim r1, c1 As Integer
            parseAddress(parts(0), r1, c1)
            Dim r2 As Integer = r1, c2 As Integer = c1
            If parts.Length > 1 Then parseAddress(parts(1), r2, c2)
            Return New Range(Me, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2))
        End Function
        Private Shared Sub parseAddress(ByVal address As String, ByRef row As Integer, ByRef col As Integer)
            Dim i As Integer = 0
            col = 0
            address = address.Trim.ToUpperInvariant
            While i < address.Length AndAlso Char.IsLetter(address(i))
                col = col * 26 + (AscW(address(i)) - 64)
                i += 1
            End While
            If col = 0 OrElse i = address.Length Then Throw New ArgumentException("Not a cell address: " & address)
            row = Integer.Parse(address.Substring(i))
        End Sub
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, maxRows, maxCols)
            End Get
        End Property
        ''' <summary>The smallest block holding every cell with a value (A1 alone on an empty sheet).</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                If cellValues.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Dim rows = cellValues.Keys.Select(Function(k) CInt(k \ 100000L))
                Dim cols = cellValues.Keys.Select(Function(k) CInt(k Mod 100000L))
                Return New Range(Me, rows.Min, cols.Min, rows.Max, cols.Max)
            End Get
        End Property
    End Class

    ''' <summary>A block of cells on a sheet, from (Row, Column) to (lastRow, lastCol).</summary>
    Public Class Range
        Private ReadOnly sheet As Worksheet
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Private ReadOnly lastRow, lastCol As Integer
        ''' <summary>0: cells, 1: rows, 2: columns; it only changes what Count counts.</summary>
        Private ReadOnly countBy As Integer

        Friend Sub New(ByVal ws As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer, Optional ByVal by As Integer = 0)
            sheet = ws
            Row = r1
            Column = c1
            lastRow = r2
            lastCol = c2
            countBy = by
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Select Case countBy
                    Case 1
                        Return lastRow - Row + 1
                    Case 2
                        Return lastCol - Column + 1
                    Case Else
                        Return (lastRow - Row + 1) * (lastCol - Column + 1)
                End Select
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(sheet, Row, Column, lastRow, lastCol, 1)
            End Get
        End Property
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(sheet, Row, Column, lastRow, lastCol, 2)
            End Get
        End Property
        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(sheet, 1, Column, sheet.Cells.lastRow, lastCol, 2)
            End Get
        End Property
        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property
        ''' <summary>The cell at (row, col), counted from this range's top-left cell, 1-based.</summary>
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
            Get
                Dim r As Integer = Row + CInt(RowIndex) - 1, c As Integer = Column + CInt(ColumnIndex) - 1
                Return New Range(sheet, r, c, r, c)
            End Get
        End Property
        ''' <summary>Top edge in points, at Excel's standard row height of 15 points.</summary>
        Public ReadOnly Property Top As Double
            Get
                Return (Row - 1) * 15.0
            End Get
        End Property
        ''' <summary>A single cell's value, or a 1-based Object(,) for a block; a block takes an array
        ''' of any lower bounds (cells beyond it are emptied) or one value for every cell.</summary>
        Public Property Value As Object
            Get
                If Row = lastRow AndAlso Column = lastCol Then Return sheet.getCell(Row, Column)
                Dim m(,) As Object = CType(Array.CreateInstance(GetType(Object), New Integer() {lastRow - Row + 1, lastCol - Column + 1}, New Integer() {1, 1}), Object(,))
                For r As Integer = Row To lastRow
                    For c As Integer = Column To lastCol
                        m(r - Row + 1, c - Column + 1) = sheet.getCell(r, c)
                    Next
                Next
                Return m
            End Get
            Set(ByVal v As Object)
                Dim a As Array = TryCast(v, Array)
                For r As Integer = Row To lastRow
                    For c As Integer = Column To lastCol
                        If a Is Nothing OrElse a.Rank <> 2 Then
                            sheet.setCell(r, c, v)
                        ElseIf a.GetLowerBound(0) + r - Row <= a.GetUpperBound(0) AndAlso a.GetLowerBound(1) + c - Column <= a.GetUpperBound(1) Then
                            sheet.setCell(r, c, a.GetValue(a.GetLowerBound(0) + r - Row, a.GetLowerBound(1) + c - Column))
                        Else
                            sheet.setCell(r, c, Nothing)
                        End If
                    Next
                Next
            End Set
        End Property
        Public Property Value2 As Object
            Get
                Return Value
            End Get
            Set(ByVal v As Object)
                Value = v
            End Set
        End Property
        Public Function Resize(ByVal RowSize As Object, ByVal ColumnSize As Object) As Range
            Return New Range(sheet, Row, Column, Row + CInt(RowSize) - 1, Column + CInt(ColumnSize) - 1)
        End Function
        ''' <summary>From this range's top-left cell up to the edge of its data block, as Ctrl+Up
        ''' does: the last filled cell of a run, or the next filled cell above, or row 1.</summary>
        Public Function [End](ByVal Direction As XlDirection) As Range
            Dim r As Integer = Row
            If sheet.getCell(r, Column) IsNot Nothing AndAlso r > 1 AndAlso sheet.getCell(r - 1, Column) IsNot Nothing Then
                While r > 1 AndAlso sheet.getCell(r - 1, Column) IsNot Nothing
                    r -= 1
                End While
            Else
                Do While r > 1
                    r -= 1
                    If sheet.getCell(r, Column) IsNot Nothing Then Exit Do
                Loop
            End If
            Return New Range(sheet, r, Column, r, Column)
        End Function
        ''' <summary>Column widths are not kept, so there is nothing to fit.</summary>
        Public Sub AutoFit()
        End Sub
    End Class
End Namespace
