''' <summary>
''' Shows a grid of stocks (dg1) and derives group averages, deciles, per-group comparisons and
''' charts from its columns. Columns tagged "value" feed the decile and average runs. Each such
''' column is handled by a clsCalcDecile on its own thread while the UI thread polls until all
''' threads finish, then copies the results into a frmSupport grid. Comparisons and charts first
''' call winsorize on the chosen column, which tags each cell "in" or "out" using winsorpct, and
''' later steps read only "in" cells. currentGrid follows whichever grid is shown, so copy and Excel
''' export act on it.
''' </summary>
Public Class frmSecurity
    Private currentGrid As DataGridView 'keeps track if the viewing of the grid changes to comparisons, so that copy and paste work on the correct grid
    ''' <summary>
    ''' Starts at 0, which makes winsorize leave every cell "in". The wpct menu handlers set it as a
    ''' fraction, and winsorize also accepts a whole percent above 1 by dividing it by 100.
    ''' </summary>
    Private winsorpct As Single 'percent to winsorize points in charts (1% = .01)

    ''' <summary>
    ''' Each instance handles one column of dg: calcDeciles fills the cut-offs and per-row ranks,
    ''' and calcAverage fills per-group means. The caller sets the Friend fields before starting the
    ''' thread and reads the getters only after the thread has ended.
    ''' </summary>
    Friend Class clsCalcDecile 'used to calculate deciles and ranks on separate thread (to speed up interaction on large processors)
        Friend dg As DataGridView
        Friend columnName As String
        Dim values() As Single
        ''' <summary>
        ''' Holds the column's raw values read from the grid, then calcDeciles overwrites it in
        ''' place with each row's decile number 1 to 10, so getRank returns a rank, not the value.
        ''' </summary>
        Dim rawValues() As Single
        Dim npoints As Single
        ''' <summary>
        ''' Slots 1 to 10 hold the cut-off values from highest to lowest; slot 0 is never set.
        ''' </summary>
        Dim deciles(10) As Single
        Friend strAvgBy As String
        ''' <summary>
        ''' Maps each group name to the column's mean over rows in that group; stays Nothing until
        ''' calcAverage runs.
        ''' </summary>
        Dim avg As Dictionary(Of String, Single)
        ''' <summary>
        ''' Distinct group names to average over; the same list is shared by every instance of one
        ''' run and is only read here.
        ''' </summary>
        Friend iList As List(Of String)

        ''' <summary>
        ''' Valid for 1 to 10 after calcDeciles; returns 0 if calcDeciles exited early, because the
        ''' array is then never filled.
        ''' </summary>
        Friend Function getDecile(ByVal iDecile As Integer) As Single
            Return deciles(iDecile)
        End Function
        ''' <summary>
        ''' Call only after calcDeciles has run to completion, since rawValues is allocated there;
        ''' iStock is a row index of dg and the result is its decile, 1 for the top tenth.
        ''' </summary>
        Friend Function getRank(ByVal iStock As Integer) As Integer
            Return CInt(rawValues(iStock))
        End Function
        ''' <summary>
        ''' Reads the column as Single, sorts a copy in descending order and takes evenly spaced
        ''' entries as cut-offs, then ranks each row by the first cut-off its raw value reaches.
        ''' Does nothing for a missing grid or column, a column not tagged "value", or fewer than
        ''' ten rows.
        ''' </summary>
        Friend Sub calcDeciles()
            If dg Is Nothing Or columnName = "" Then Exit Sub
            If Not dg.Columns.Contains(columnName) Then Exit Sub
            If dg.Columns(columnName).Tag <> "value" Then Exit Sub
            npoints = dg.RowCount - 1 'the last row has no data
            ' Ten tenths need at least ten rows; btnDeciles_Click checks the same bound before
            ' starting any thread.
            If npoints < 9 Then Exit Sub
            ReDim values(CInt(npoints))
            ReDim rawValues(CInt(npoints))

            For j As Integer = 0 To CInt(npoints)
                values(j) = myToSingle(dg.Item(columnName, j).Value)
                rawValues(j) = values(j)
            Next
            ' Sort followed by Reverse gives descending order, so index 0 is the largest value and
            ' decile 1 is the top.
            System.Array.Sort(values)
            System.Array.Reverse(values)
            ' Step between cut-offs, rounded up so that nine steps cover the list. Example:
            ' RowCount 21 gives npoints 20 and tmp 2, so deciles 1 to 9 are values(2), values(4)
            ' through values(18), and decile 10 is values(20), the smallest.
            Dim tmp As Integer = CInt(Math.Ceiling(npoints / 10))
            For j As Integer = 1 To 9
                ' Math.Min keeps the index inside the array when j*tmp passes npoints. For
                ' example, npoints 12 gives tmp 2, so deciles 6 to 9 all equal values(12).
                deciles(j) = values(Math.Min(j * tmp, CInt(npoints)))
            Next
            ' The last cut-off is the minimum, so every value meets some cut-off and receives a
            ' rank.
            deciles(10) = values(CInt(npoints))
            ' Each raw value takes the lowest i whose cut-off it meets; with cut-offs 90, 80 and
            ' so on, a value of 85 fails 90 and gets rank 2. Replacing rawValues(j) in place works
            ' because each slot is compared and replaced in the same pass and not read again.
            For j As Integer = 0 To CInt(npoints)
                For i As Integer = 1 To 10
                    If rawValues(j) >= deciles(i) Then
                        rawValues(j) = i
                        Exit For
                    End If
                Next
            Next
        End Sub
        ''' <summary>
        ''' Sums the column for each group named in the strAvgBy column and divides by that group's
        ''' row count. Exits without touching avg when the grid, column, tag or group-list check
        ''' fails.
        ''' </summary>
        Friend Sub calcAverage()
            If dg Is Nothing Or columnName = "" Then Exit Sub
            If Not dg.Columns.Contains(columnName) Then Exit Sub
            If dg.Columns(columnName).Tag <> "value" Then Exit Sub
            If iList Is Nothing Then Exit Sub
            If iList.Count = 0 Then Exit Sub
            ' counter and avg are keyed by the same names, so every group has an entry in both
            ' before any row is read. iList must hold distinct names because Add rejects a
            ' duplicate key.
            Dim counter As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
            avg = New Dictionary(Of String, Single)
            For i As Integer = 0 To iList.Count - 1
                avg.Add(iList.Item(i), 0)
                counter.Add(iList.Item(i), 0)
            Next
            For j As Integer = 0 To dg.RowCount - 1
                For Each s As String In iList
                    ' Each group cell is matched with = against every name, so a row whose group
                    ' matches no name adds to no total.
                    If dg.Item(strAvgBy, j).Value = s Then
                        avg.Item(s) = avg.Item(s) + myToSingle(dg.Item(columnName, j).Value)
                        counter.Item(s) = counter.Item(s) + 1
                    End If
                Next
            Next
            For Each s As String In iList
                ' A group with no matching rows keeps a total of 0 instead of dividing by zero.
                ' Example: the values 2, 4 and 9 in one group sum to 15 over 3 rows, giving 5.
                If counter.Item(s) > 0 Then avg.Item(s) = avg.Item(s) / counter.Item(s)
            Next
            counter = Nothing
        End Sub
        ''' <summary>
        ''' Returns 0 both for an unknown group and when calcAverage has not filled avg, so a 0 in
        ''' the result grid does not by itself mean the mean was 0.
        ''' </summary>
        Friend Function getAvg(ByVal avgName As String) As Single
            If Not (avg Is Nothing) Then
                If avg.ContainsKey(avgName) Then Return avg.Item(avgName)
            End If
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' Collects distinct group names from dg1's strAverageBy column and starts one calcAverage
    ''' thread per "value" column. It waits for all of them, then writes one row per group, with
    ''' each column's mean, into frm.
    ''' </summary>
    Private Sub doAverages(ByVal strAverageBy As String, ByVal frm As frmSupport)
        Dim indList As List(Of String) = New List(Of String)
        'get a list of industries
        For i As Integer = 0 To dg1.RowCount - 1
            ' Each name enters indList once, which calcAverage needs because it adds one
            ' dictionary entry per name.
            If Not indList.Contains(dg1.Item(strAverageBy, i).Value.ToString) Then
                indList.Add(dg1.Item(strAverageBy, i).Value.ToString)
            End If
        Next
        If indList.Count = 0 Then
            garreriaCommon.myMsgBox("No " & strAverageBy & " found")
            Exit Sub
        End If
        ' calcByColumn keeps each worker under its source column name, so its results can be read
        ' after its thread ends.
        Dim thrList As List(Of Threading.Thread) = New List(Of System.Threading.Thread)
        Dim calcByColumn As Dictionary(Of String, frmSecurity.clsCalcDecile) = New Dictionary(Of String, frmSecurity.clsCalcDecile)
        frm.Text = Me.Text & " Averages by " & strAverageBy
        ' The result grid is rebuilt on every run, with the group column first at index 0.
        frm.DataGrid1.Columns.Clear()
        frm.DataGrid1.Columns.Add(strAverageBy, strAverageBy)
        For Each col As DataGridViewColumn In dg1.Columns
            If col.Tag = "value" Then
                frm.DataGrid1.Columns.Add(col.Name, col.HeaderText)
                Dim c As frmSecurity.clsCalcDecile = New frmSecurity.clsCalcDecile
                c.dg = dg1
                c.columnName = col.Name
                c.strAvgBy = strAverageBy
                ' All workers share this one list and only read it.
                c.iList = indList
                Dim t As Threading.Thread = New System.Threading.Thread(AddressOf c.calcAverage)
                thrList.Add(t)
                calcByColumn.Add(col.Name, c)
                t.Start()
            End If
        Next
        Dim n As Integer = thrList.Count
        Dim currText As String
        currText = Me.Text
        enableGroupCalculations(False)
        ' Polls until no worker is alive. DoEvents keeps the window responsive and shows the
        ' remaining count in the title while the workers read dg1.
        While n > 0
            n = 0
            For Each t As Threading.Thread In thrList
                If t.IsAlive Then n += 1
            Next
            Me.Text = "Calculations remaining: " & n.ToString
            Application.DoEvents()
        End While
        thrList = Nothing
        Me.Text = "Calculations complete, tabulating data"
        Application.DoEvents()
        With frm.DataGrid1
            ' Rows are added up front in indList order, so row i holds group indList(i).
            .Rows.Add(indList.Count)
            For i = 0 To indList.Count - 1
                .Item(0, i).Value = indList.Item(i)
                For Each s As String In calcByColumn.Keys
                    ' Columns of the result grid are keyed by the source column name, which is
                    ' also the key in calcByColumn.
                    .Item(s, i).Value = FormatNumber(calcByColumn.Item(s).getAvg(indList.Item(i)), 4)
                Next
            Next
        End With
        enableGroupCalculations(True)
        ' The title was used for progress and is restored from the saved copy.
        Me.Text = currText
        frm.DataGrid1.AutoResizeColumns()
        frm.Show()
        frm.BringToFront()
    End Sub
    ''' <summary>
    ''' Sets up both grids and the combo boxes. cmbAverage starts on the "Select..." placeholder at
    ''' index 0, which its change handler ignores, so loading the form does not start an averaging
    ''' run.
    ''' </summary>
    Private Sub frmSecurity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        garreriaCommon.initializeDataGridView(dg1, False)
        dg1.Visible = True
        dg1.Dock = DockStyle.Fill

        garreriaCommon.initializeDataGridView(Me.dgCompare, False)
        ' These items are passed to compare as a dg1 column name, so they must match dg1's column
        ' names.
        With cmbCompareBy
            .Items.Clear()
            With .Items
                .Add("Industry")
                .Add("Sector")
                .Add("SIC Code")
            End With
        End With
        Me.cmbCompareBy.SelectedIndex = 0
        Me.dgCompare.Visible = True
        Me.Chart2.Visible = False
        Me.dgCompare.Dock = DockStyle.Fill
        Chart2.Dock = DockStyle.Fill
        ' Copy and export act on dg1 until the comparison tab or a compare button switches
        ' currentGrid.
        currentGrid = dg1
        With cmbAverage
            .Items.Add("Select...")
            .Items.Add("Industry")
            .Items.Add("Sector")
            .Items.Add("SIC Code")
            .SelectedIndex = 0
        End With

        With dg1
            .DefaultCellStyle.BackColor = Color.White 'if this is not coded, then the empty rows get clear or black backgrounds
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .BackgroundColor = Color.LightGray
        End With
        With dgCompare
            .DefaultCellStyle.BackColor = Color.White 'if this is not coded, then the empty rows get clear or black backgrounds
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .BackgroundColor = Color.LightGray
        End With
    End Sub

    Private Sub frmSecurity_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps a 3-pixel margin on the right and bottom of the client area.
        dg1.Width = Me.ClientRectangle.Width - dg1.Left - 3
        dg1.Height = Me.ClientRectangle.Height - dg1.Top - 3
    End Sub

    ''' <summary>
    ''' Copies the current selection of whichever grid currentGrid points to, with header text;
    ''' nothing is copied when the grid returns no clipboard content, as with an empty selection.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectionToolStripMenuItem.Click
        If boolDemoVersion Then
            myMsgBox("You cannot copy in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If
        If currentGrid Is Nothing Then currentGrid = dg1
        If Not currentGrid.GetClipboardContent Is Nothing Then
            currentGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.Clear()
            Clipboard.SetDataObject(currentGrid.GetClipboardContent)
        End If
    End Sub

    Private Sub CopyAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyAllToolStripMenuItem.Click
        If boolDemoVersion Then
            myMsgBox("You cannot copy in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If
        If currentGrid Is Nothing Then currentGrid = dg1
        If Not currentGrid.GetClipboardContent Is Nothing Then
            currentGrid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.Clear()
            ' Selecting all cells first makes GetClipboardContent return the whole grid rather
            ' than the user's selection.
            currentGrid.SelectAll()
            Clipboard.SetDataObject(currentGrid.GetClipboardContent)
        End If
    End Sub

    ''' <summary>
    ''' Compares two cells as numbers when both parse as Single and as strings otherwise, so 9 sorts
    ''' before 10 in numeric columns. Setting Handled tells the grid to use SortResult instead of
    ''' its own comparison.
    ''' </summary>
    Private Sub DataGridView1_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles dg1.SortCompare
        Try 'this is copied from the internet to make sorting work with numbers
            'First, lets assume the columns are sortable otherwise we won't be here
            Dim cellValue1 As Single = Nothing 'to try to sort on numbers
            Dim cellValue2 As Single = Nothing
            If Single.TryParse(e.CellValue1, cellValue1) AndAlso Single.TryParse(e.CellValue2, cellValue2) Then
                If cellValue1 = cellValue2 Then
                    e.SortResult = 0
                ElseIf cellValue1 > cellValue2 Then
                    e.SortResult = 1
                Else
                    e.SortResult = -1
                End If
            Else
                Try 'do string sorting
                    e.SortResult = String.Compare(e.CellValue1, e.CellValue2)
                Catch ex As Exception
                    ' If the string comparison fails, the result falls back to 1, treating the
                    ' first cell as larger.
                    e.SortResult = 1
                End Try
            End If
            e.Handled = True
        Catch ex As Exception
            ' If the outer block throws, Handled stays False and the grid uses its default
            ' comparison.
            e.SortResult = 1
        End Try
    End Sub

    ''' <summary>
    ''' Fills a combo box with every plottable column of dg1, using the header as text and the
    ''' column index as itemData, which winsorize and the plot routines use to address the column.
    ''' Columns tagged "nonvalue" are hidden and left out; the named text columns stay visible but
    ''' are also left out.
    ''' </summary>
    Private Sub setComboPlotItems(ByVal cmbBox As ComboBox)
        With cmbBox
            .Items.Clear()
            Dim aComboItem As comboBoxItems
            For Each col As DataGridViewColumn In dg1.Columns
                ' Every column is made visible first, so each call re-applies hiding from scratch.
                col.Visible = True
                If col.HeaderText <> "Stock Name" And col.HeaderText <> "Sector" AndAlso col.HeaderText <> "Industry" And _
                    col.HeaderText <> "SIC Code" AndAlso col.HeaderText <> "Period Ending" And col.HeaderText <> "SEC Filing Date" Then 'you can't plot these fields
                    If col.Tag <> "nonvalue" Then
                        aComboItem = New comboBoxItems
                        aComboItem.strItem = col.HeaderText
                        aComboItem.itemData = col.Index
                        .Items.Add(aComboItem)
                    Else
                        col.Visible = False
                    End If
                End If
            Next
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Each combo box is built from dg1's columns, so call this once they are in place; it also
    ''' resets currentGrid to dg1.
    ''' </summary>
    Public Sub plotSettings()
        setComboPlotItems(cmbWhatToPlot)
        setComboPlotItems(cmbCompare)
        setComboPlotItems(cmbFieldX)
        setComboPlotItems(cmbFieldY)
        currentGrid = dg1
    End Sub

    ''' <summary>
    ''' Tags each cell of the column "in". When winsorpct is above 0, it then re-tags as "out" any
    ''' numeric cell below the lower or above the upper percentile cut-off. compare and the plot
    ''' routines read these tags, so it must run before they read the column.
    ''' </summary>
    Private Sub winsorize(ByVal dg1Col As Integer) 'identifies outliers based on a winsor function percent
        ' Example: 5 becomes 0.05, and the converted value is written back to the field.
        If winsorpct > 1 Then winsorpct = winsorpct / 100 'convert percent to decimal
        Dim contents As List(Of Single) = New List(Of Single)
        For i = 0 To dg1.RowCount - 1
            If isNumericNotInfinity(dg1.Item(dg1Col, i).Value) Then
                contents.Add(dg1.Item(dg1Col, i).Value)
            End If
            ' Every cell, numeric or not, is reset to "in", clearing tags from the previous call.
            dg1.Item(dg1Col, i).Tag = "in"
        Next
        If winsorpct = 0 Then Exit Sub
        If contents.Count = 0 Then Exit Sub
        contents = ShellSort(contents)
        Dim upper As Single
        Dim lower As Single
        Try
            ' Cut-offs are taken by position in the ascending sorted list. Example: 201 values and
            ' winsorpct 0.025 give lower index CInt(5) = 5 and upper index CInt(195) = 195. The
            ' five smallest and five largest values then end up "out", unless some tie with a
            ' cut-off.
            lower = contents.Item(CInt(winsorpct * (contents.Count - 1)))
            upper = contents.Item(CInt((1 - winsorpct) * (contents.Count - 1)))
        Catch ex As Exception
            ' If either index falls outside the list, the full range is used and no cell is marked
            ' out.
            lower = contents.Item(0)
            upper = contents.Item(contents.Count - 1)
        End Try
        For i = 0 To dg1.RowCount - 1
            If IsNumeric(dg1.Item(dg1Col, i).Value) Then
                ' The comparisons are strict, so a value equal to a cut-off stays "in".
                If CSng(dg1.Item(dg1Col, i).Value) < lower Or CSng(dg1.Item(dg1Col, i).Value) > upper Then
                    dg1.Item(dg1Col, i).Tag = "out"
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sorts ascending in place by gapped insertion passes and returns the same list object. The
    ''' gap goes 3, 2, 1 and then 0 because CInt rounds halves to even (1.5 to 2, 0.5 to 0). The
    ''' final gap-1 pass is a plain insertion sort, so the list ends fully sorted.
    ''' </summary>
    Private Function ShellSort(ByVal aList As List(Of Single)) As List(Of Single)
        Dim gap As Integer
        Dim temp As Single
        Dim j As Integer
        Dim n As Integer = aList.Count - 1
        gap = 3
        While (gap > 0)
            For i = 0 To n
                j = i
                temp = aList.Item(i)
                While ((j >= gap) AndAlso (aList.Item(j - gap) > temp))
                    aList.Item(j) = aList.Item(j - gap)
                    j = j - gap
                End While
                aList.Item(j) = temp
            Next
            If (gap / 2.0 <> 0) Then
                gap = CInt(gap / 2.0)
            ElseIf gap = 1 Then
                gap = 0
            Else
                gap = 1
            End If
        End While
        Return aList
    End Function
    ''' <summary>
    ''' Writes currentGrid to a worksheet in the first workbook of the shared myExcel instance,
    ''' creating Excel or a workbook when none exists. The sheet name comes from the form title with
    ''' two long prefixes shortened, plus _Table or _Comp for the grid being exported, and is passed
    ''' through convertSheetName.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        If boolDemoVersion Then
            myMsgBox("You cannot export in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If

        If currentGrid Is Nothing Then currentGrid = dg1

        Dim ret As Microsoft.VisualBasic.MsgBoxResult
        Try
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet
            Dim clsX As clsGARRERIAExcel = New clsGARRERIAExcel
            Try
                If myExcel Is Nothing Then myExcel = New Microsoft.Office.Interop.Excel.Application
                If myExcel.Workbooks.Count = 0 Then myExcel.Workbooks.Add()
                Dim strSheetName As String = excelSheetName(Me.Text, Me.Text)
                If strSheetName.ToLower.StartsWith("financialstatementanalysis") Then strSheetName = strSheetName.Replace("FinancialStatementAnalysis", "FSA")
                If strSheetName.ToLower.StartsWith("businessefficiency") Then strSheetName = strSheetName.Replace("BusinessEfficiency", "BE")
                If currentGrid Is dg1 Then
                    strSheetName = strSheetName & "_Table"
                Else
                    strSheetName = strSheetName & "_Comp"
                End If
                strSheetName = clsX.convertSheetName(strSheetName)

                ' A sheet with the same name is reused only if the user agrees to overwrite it;
                ' otherwise nothing is exported.
                For Each sheet In myExcel.Workbooks(1).Worksheets
                    If sheet.Name = strSheetName Then
                        ret = myMsgBox("The sheet " & strSheetName & " already exists; do you want to overwrite the data?", MsgBoxStyle.YesNo)
                        If ret = vbNo Then Exit Sub
                        exportDataGridViewToExcel("", Me.Text, clsX, myExcel, sheet, Me.currentGrid, True)
                        clsX = Nothing
                        sheet = Nothing
                        Exit Sub
                    End If
                Next

                sheet = myExcel.Workbooks.Item(1).Worksheets.Add
                sheet.Name = strSheetName
                exportDataGridViewToExcel("", Me.Text, clsX, myExcel, sheet, Me.currentGrid, True)
            Catch ex As Exception
                ' Errors whose message contains this code are reported as Excel being busy, with
                ' advice to leave cell editing or close dialogs.
                If ex.Message.Contains("80010001") Then
                    myMsgBox("Excel is busy.  Please make sure you are not editing a cell in Excel and that no dialog boxes are open, and try again.  The system error message was: " & ex.Message, MsgBoxStyle.Critical)
                Else
                    myMsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                End If
                clsX = Nothing
                sheet = Nothing
                Exit Sub
            End Try
        Catch ex As Exception
            ' Reached when an error escapes the inner handler, for example while creating
            ' clsGARRERIAExcel; the user may choose to open a download page for the interop
            ' libraries.
            ret = myMsgBox("Error creating Excel worksheet.  This functionality requires Excel 2007 or later to be installed on your computer and the Excel PIA Interop Libraries from Microsoft. Would you like to go to the Microsoft download site to obtain these libraries?", MsgBoxStyle.YesNo)
            If ret = vbNo Then
                Exit Sub
            Else
                System.Diagnostics.Process.Start("IExplore.exe", "http://www.microsoft.com/downloads/details.aspx?familyid=59DAEBAA-BED4-4282-A28C-B864D8BFA513&displaylang=en")
            End If
        End Try
    End Sub
    Private Sub FreezeStockNameColumnToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreezeStockNameColumnToolStripMenuItem.Click
        freeze0()
    End Sub
    ''' <summary>
    ''' Freezes or unfreezes the first column to match its menu item's check. Any error, such as a
    ''' grid without that column, is ignored.
    ''' </summary>
    Private Sub freeze0()
        Try
            If FreezeStockNameColumnToolStripMenuItem.CheckState = CheckState.Checked Then
                dg1.Columns(0).Frozen = True
            Else
                dg1.Columns(0).Frozen = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ResizeColumnWidthsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResizeColumnWidthsToolStripMenuItem.Click
        dg1.AutoResizeColumns()
    End Sub
    ''' <summary>
    ''' When unchecked, unfreezes column 1 and then calls freeze0, so column 0 stays frozen if its
    ''' own menu item is still checked.
    ''' </summary>
    Private Sub freeze2()
        Try
            If FrToolStripMenuItem.CheckState = CheckState.Checked Then
                dg1.Columns(0).Frozen = True
                dg1.Columns(1).Frozen = True
            Else
                dg1.Columns(1).Frozen = False
                freeze0() 'restore checked freezes for lower-level freezes so they aren't lost
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FrToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FrToolStripMenuItem.Click
        freeze2()
    End Sub
    ''' <summary>
    ''' Unchecking unfreezes columns 2 and 3 and then calls freeze2, which calls freeze0 in turn
    ''' when its own item is unchecked. This re-applies each lower level's menu check.
    ''' </summary>
    Private Sub freeze4()
        Try
            If FreezeFirst4ColumnsToolStripMenuItem.CheckState = CheckState.Checked Then
                dg1.Columns(0).Frozen = True
                dg1.Columns(1).Frozen = True
                dg1.Columns(2).Frozen = True
                dg1.Columns(3).Frozen = True
            Else
                dg1.Columns(2).Frozen = False
                dg1.Columns(3).Frozen = False
                freeze2() 'restore checked freezes for lower-level freezes so they aren't lost
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FreezeFirst4ColumnsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreezeFirst4ColumnsToolStripMenuItem.Click
        freeze4()
    End Sub

    ''' <summary>
    ''' currentGrid switches to dgCompare even when compare raised an error, so copy and export then
    ''' use whatever dgCompare holds.
    ''' </summary>
    Private Sub btnCompare_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompare.Click
        Try
            compare(Me.cmbCompare.Text, Me.cmbCompareBy.Text)
            Me.dgCompare.Visible = True
            Me.Chart2.Visible = False
        Catch ex As Exception
            myMsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
        End Try
        currentGrid = dgCompare
    End Sub
    ''' <summary>
    ''' Builds dgCompare for one field: each group's mean of the field over "in" cells, then for
    ''' each stock its value, its group's mean and the difference. Groups come from dg1's
    ''' strIndSecSIC column, but each stock's displayed group is fetched again through security, so
    ''' a stock missing from security gets only its name.
    ''' </summary>
    Private Sub compare(ByVal strField As String, ByVal strIndSecSIC As String)
        Me.dgCompare.Columns.Clear()
        Me.dgCompare.DataSource = Nothing
        dgCompare.Columns.Add("Stock Name", "Stock Name")
        dgCompare.Columns.Add(strIndSecSIC, strIndSecSIC)
        dgCompare.Columns.Add(strField, strField)
        dgCompare.Columns.Add("indavg", strIndSecSIC & " Average")
        dgCompare.Columns.Add("dev", "Difference")

        ' One row per dg1 row, so row i of dgCompare lines up with row i of dg1.
        dgCompare.Rows.Add(dg1.RowCount)

        Dim pts As Dictionary(Of String, PointF)
        Dim icount As Integer
        ' Maps each group name to its mean as text; "N/A" remains for groups with no usable
        ' values.
        Dim indList As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim i As Integer
        Dim d As PointF
        Dim strSector As String
        For i = 0 To dg1.RowCount - 1
            strSector = dg1.Item(strIndSecSIC, i).Value.ToString
            If Not indList.ContainsKey(strSector) Then
                indList.Add(strSector, "N/A")
            End If
        Next

        If indList.Count = 0 Then
            myMsgBox("No " & strIndSecSIC & " found")
            Exit Sub
        End If
        ' Matches by header text, which is what setComboPlotItems puts in the combo boxes.
        For icount = 0 To dg1.ColumnCount - 1 'find column associated with the field
            If dg1.Columns(icount).HeaderText = strField Then
                winsorize(icount)
                pts = New Dictionary(Of String, PointF)
                For i = 0 To dg1.RowCount - 1
                    strSector = dg1.Item(strIndSecSIC, i).Value.ToString
                    If indList.ContainsKey(strSector) Then
                        ' Only cells that are not "N/A" and that winsorize left "in" count toward
                        ' a group's mean.
                        If dg1.Item(icount, i).Value.ToString <> "N/A" And dg1.Item(icount, i).Tag = "in" Then
                            If pts.ContainsKey(strSector) Then
                                ' PointF is a structure, so d is a copy: X accumulates the sum and
                                ' Y the count, and the updated copy must be stored back for the
                                ' change to last.
                                d = pts.Item(strSector)
                                d.X = d.X + myToSingle(dg1.Item(icount, i).Value) 'add together all values
                                d.Y = d.Y + 1 'add one (used for average calculation below)
                                pts.Remove(strSector)
                                pts.Add(strSector, d)
                            Else
                                d = New PointF
                                d.X = myToSingle(dg1.Item(icount, i).Value)
                                d.Y = 1
                                pts.Add(strSector, d)
                            End If
                        End If
                    End If
                Next
                ' Example: the in-values 10, 20 and 30 for one group give X 60 and Y 3, stored as
                ' "20.0000".
                For Each strIndustry As String In pts.Keys  'calcuate averages for each industry
                    d = pts.Item(strIndustry)
                    If d.Y > 0 Then
                        ' indList can be changed here while pts is being iterated because they are
                        ' separate dictionaries.
                        indList.Remove(strIndustry)
                        indList.Add(strIndustry, FormatNumber(d.X / d.Y, 4)) 'store the industry average in this table
                    End If
                Next
            End If
        Next
        With dgCompare 'now put everything in the datagridview
            For i = 0 To dg1.RowCount - 1
                Dim strStockName As String = dg1.Item("Stock Name", i).Value
                .Item("Stock Name", i).Value = strStockName
                If security.ContainsKey(strStockName) Then
                    strSector = security.Item(dg1.Item("Stock Name", i).Value.ToString).getSecIndSIC(strIndSecSIC) ' Get sector, industry, or SIC code from class which pulls from the dataset
                    If indList.ContainsKey(strSector) Then
                        .Item(strIndSecSIC, i).Value = strSector 'if this sector is found in the comparison list (generated above)
                        .Item("indavg", i).Value = indList.Item(strSector) 'then add the stock and the comparison (industry average) to the datagridview
                        .Item(strField, i).Value = dg1.Item(strField, i).Value
                        ' A difference is shown only when the group has a mean and this stock's
                        ' cell is "in"; for example, a value of 25 against "20.0000" gives 5.0000.
                        If indList.Item(strSector) <> "N/A" And dg1.Item(strField, i).Tag = "in" Then
                            .Item("dev", i).Value = FormatNumber(myToSingle(dg1.Item(strField, i).Value) - myToSingle(indList.Item(strSector)), 4)
                        Else
                            .Item("dev", i).Value = "N/A"
                        End If
                    End If
                End If
            Next
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End With
    End Sub

    ''' <summary>
    ''' Reruns compare, then charts each stock's difference from its group mean using dgCompare's
    ''' dev column, and swaps the chart in for the grid. If the chart fails, the grid is shown
    ''' again.
    ''' </summary>
    Private Sub btnPlotCompare_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlotCompare.Click
        Try
            compare(Me.cmbCompare.Text, Me.cmbCompareBy.Text)
        Catch ex As Exception
            myMsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
        End Try

        Try
            With Chart2
                .ChartAreas.Clear()
                .ForeColor = Color.White
                .BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Sunken
                .BackColor = Color.LightCyan
                .ForeColor = Color.Navy
                .ChartAreas.Clear()
                .ChartAreas.Add("chart1")
                .ChartAreas(0).Area3DStyle.Enable3D = True
                .ChartAreas(0).AxisX.IsMarginVisible = False
                .ChartAreas(0).AxisY.Enabled = DataVisualization.Charting.AxisEnabled.False
                .ChartAreas(0).Area3DStyle.LightStyle = DataVisualization.Charting.LightStyle.Realistic
                .ChartAreas(0).BackColor = Color.Black
                .Series.Clear()
                .Series.Add(Me.cmbCompare.Text)
                .Series(0).CustomProperties = "ShowMarkerLines=true"
                .Series(0).IsVisibleInLegend = False
                .Series(0).IsValueShownAsLabel = False
                .Series(0).BackSecondaryColor = Color.White
                .Series(0).BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
                .ChartAreas(0).InnerPlotPosition.Auto = True
                .Series(0).XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.String
                .Series(0).YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Single
                .Series(0).BorderColor = ControlPaint.LightLight(.Series(0).Color)
                .Series(0).MarkerColor = ControlPaint.LightLight(.Series(0).Color)
                .Series(0).ShadowColor = .Series(0).Color
                .Series(0).ToolTip = "#AXISLABEL : #VALY"
                .ChartAreas(0).AxisX.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                .ChartAreas(0).AxisY.IsStartedFromZero = False
                Dim icount As Integer = -1
                Dim val As Single
                ' Only rows whose dev is a finite number are plotted, labelled by column 0, so
                ' icount is the index of the point just added and not the row index.
                For i = 0 To dgCompare.RowCount - 1
                    If isNumericNotInfinity(dgCompare.Item("dev", i).Value) Then
                        icount = icount + 1
                        val = myToSingle(dgCompare.Item("dev", i).Value)
                        ' Green above the group mean, red below it.
                        If val > 0 Then
                            .Series(0).Points.AddXY(dgCompare.Item(0, i).Value, New Object() {val})
                            .Series(0).Points(icount).Color = Color.LimeGreen
                        ElseIf val < 0 Then
                            .Series(0).Points.AddXY(dgCompare.Item(0, i).Value, New Object() {val})
                            .Series(0).Points(icount).Color = Color.Red
                        Else
                            ' A zero difference is drawn as 0.0001 in cyan so a marker still
                            ' appears.
                            .Series(0).Points.AddXY(dgCompare.Item(0, i).Value, New Object() {0.0001})
                            .Series(0).Points(icount).Color = Color.Cyan
                        End If

                    End If
                Next
                .Series(0).AxisLabel = ""
            End With
            dgCompare.Visible = False
            Chart2.Visible = True
        Catch ex As Exception
            myMsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
            dgCompare.Visible = True
            Chart2.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Clears every winsorizing menu item so each click handler can check only the chosen one.
    ''' </summary>
    Private Sub uncheckPCT()
        wpct0.CheckState = CheckState.Unchecked
        wpct01.CheckState = CheckState.Unchecked
        wpct025.CheckState = CheckState.Unchecked
        wpct05.CheckState = CheckState.Unchecked
        wpct1.CheckState = CheckState.Unchecked
        wpct25.CheckState = CheckState.Unchecked
        wpct5.CheckState = CheckState.Unchecked
    End Sub

    ''' <summary>
    ''' Each wpct handler stores its fraction (0.001 here means 0.1%) and checks itself after
    ''' clearing the others; the new value takes effect on the next compare or plot.
    ''' </summary>
    Private Sub wpct01_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wpct01.Click
        winsorpct = 0.001
        uncheckPCT()
        CType(sender, System.Windows.Forms.ToolStripMenuItem).CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' Zero turns winsorizing off: winsorize then leaves every cell "in".
    ''' </summary>
    Private Sub wpct0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wpct0.Click
        winsorpct = 0
        uncheckPCT()
        CType(sender, System.Windows.Forms.ToolStripMenuItem).CheckState = CheckState.Checked
    End Sub

    Private Sub wpct025_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wpct025.Click
        winsorpct = 0.0025
        uncheckPCT()
        CType(sender, System.Windows.Forms.ToolStripMenuItem).CheckState = CheckState.Checked
    End Sub

    Private Sub wpct05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wpct05.Click
        winsorpct = 0.005
        uncheckPCT()
        CType(sender, System.Windows.Forms.ToolStripMenuItem).CheckState = CheckState.Checked
    End Sub

    Private Sub wpct1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wpct1.Click
        winsorpct = 0.01
        uncheckPCT()
        CType(sender, System.Windows.Forms.ToolStripMenuItem).CheckState = CheckState.Checked
    End Sub

    Private Sub wpct25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wpct25.Click
        winsorpct = 0.025
        uncheckPCT()
        CType(sender, System.Windows.Forms.ToolStripMenuItem).CheckState = CheckState.Checked
    End Sub

    Private Sub wpct5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles wpct5.Click
        winsorpct = 0.05
        uncheckPCT()
        CType(sender, System.Windows.Forms.ToolStripMenuItem).CheckState = CheckState.Checked
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Keeps copy and export on the grid of the tab in view.
        If TabControl1.SelectedTab.Name = "tbComparisons" Then
            currentGrid = dgCompare
        Else
            currentGrid = dg1
        End If
    End Sub

    ''' <summary>
    ''' Draws a point chart of the selected column's values against the labels in dg1's first
    ''' column, after winsorize, so only "in" cells appear. Point colours come from getPieColor by
    ''' point index.
    ''' </summary>
    Private Sub plotPoints(ByVal chrt As DataVisualization.Charting.Chart, ByVal cmb As ComboBox, ByVal mSize As Integer)
        Try
            ' itemData is the dg1 column index stored by setComboPlotItems.
            Dim cbi As comboBoxItems = CType(cmb.SelectedItem, comboBoxItems)
            winsorize(cbi.itemData)
            With chrt
                .ChartAreas.Clear()
                .ForeColor = Color.White
                .BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Sunken
                .BackColor = Color.LightCyan
                .ForeColor = Color.Navy
                .ChartAreas.Clear()
                .ChartAreas.Add("chart1")
                .ChartAreas(0).Area3DStyle.Enable3D = False
                .ChartAreas(0).AxisX.IsMarginVisible = False
                .ChartAreas(0).Area3DStyle.LightStyle = DataVisualization.Charting.LightStyle.Realistic
                .ChartAreas(0).BackColor = Color.Gray
                .ChartAreas(0).InnerPlotPosition.Auto = True
                .ChartAreas(0).AxisX.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                .ChartAreas(0).AxisY.IsStartedFromZero = False
                .Series.Clear()
                .Series.Add(cbi.strItem)
                .Series(0).CustomProperties = "ShowMarkerLines=true"
                .Series(0).IsVisibleInLegend = False
                .Series(0).IsValueShownAsLabel = False
                .Series(0).BackSecondaryColor = Color.White
                .Series(0).BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
                .Series(0).XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.String
                .Series(0).YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Single
                .Series(0).ToolTip = "#AXISLABEL : #VALY"
                .Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Point
                .Series(0).MarkerSize = mSize
                .Series(0).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle

                Dim icount As Integer = -1
                For i = 0 To dg1.RowCount - 1
                    If isNumericNotInfinity(dg1.Item(cbi.itemData, i).Value) And dg1.Item(cbi.itemData, i).Tag = "in" Then
                        icount = icount + 1
                        .Series(0).Points.AddXY(dg1.Item(0, i).Value, New Object() {dg1.Item(cbi.itemData, i).Value})
                        .Series(0).Points(icount).Color = getPieColor(icount)
                    End If
                Next
                .Series(0).AxisLabel = ""
            End With
        Catch ex As Exception
            myMsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Plots the X and Y fields in two separate charts with the same marker size, not one against
    ''' the other.
    ''' </summary>
    Private Sub btnPlotXY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlotXY.Click
        plotPoints(Chart3, cmbFieldX, scrMarker.Value)
        plotPoints(Chart4, cmbFieldY, scrMarker.Value)
    End Sub

    Private Sub scrMarker_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrMarker.Scroll
        ' Each scroll step redraws both charts with the new marker size.
        btnPlotXY.PerformClick()
    End Sub

    ''' <summary>
    ''' Picks points the same way as plotPoints, but draws on Chart1 in 3D with the Y axis hidden.
    ''' The chart type is not set, so the series default applies.
    ''' </summary>
    Private Sub btnPlot_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPlot.MouseUp
        Try
            Dim cbi As comboBoxItems = CType(cmbWhatToPlot.SelectedItem, comboBoxItems)
            winsorize(cbi.itemData)
            With Chart1
                .ChartAreas.Clear()
                .ForeColor = Color.White
                .BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Sunken
                .BackColor = Color.LightCyan
                .ForeColor = Color.Navy
                .ChartAreas.Clear()
                .ChartAreas.Add("chart1")
                .ChartAreas(0).Area3DStyle.Enable3D = True
                .ChartAreas(0).AxisX.IsMarginVisible = False
                .ChartAreas(0).AxisY.Enabled = DataVisualization.Charting.AxisEnabled.False
                .ChartAreas(0).AxisY.IsStartedFromZero = False
                .ChartAreas(0).AxisY.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                .ChartAreas(0).Area3DStyle.LightStyle = DataVisualization.Charting.LightStyle.Realistic
                .ChartAreas(0).BackColor = Color.Gray

                .Series.Clear()
                .Series.Add(cbi.strItem)
                .Series(0).CustomProperties = "ShowMarkerLines=true"
                .Series(0).IsVisibleInLegend = False
                .Series(0).IsValueShownAsLabel = False
                .Series(0).BackSecondaryColor = Color.White
                .Series(0).BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
                .ChartAreas(0).InnerPlotPosition.Auto = True
                .Series(0).XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.String
                .Series(0).YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Single
                .Series(0).BorderColor = ControlPaint.LightLight(.Series(0).Color)
                .Series(0).MarkerColor = ControlPaint.LightLight(.Series(0).Color)
                .Series(0).ShadowColor = .Series(0).Color
                .Series(0).ToolTip = "#AXISLABEL : #VALY"
                .ChartAreas(0).AxisX.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                .ChartAreas(0).AxisY.IsStartedFromZero = False
                Dim icount As Integer = -1
                For i = 0 To dg1.RowCount - 1
                    If isNumericNotInfinity(dg1.Item(cbi.itemData, i).Value) AndAlso dg1.Item(cbi.itemData, i).Tag = "in" Then
                        icount = icount + 1
                        .Series(0).Points.AddXY(dg1.Item(0, i).Value, New Object() {dg1.Item(cbi.itemData, i).Value})
                        .Series(0).Points(icount).Color = getPieColor(icount)
                    End If
                Next
                .Series(0).AxisLabel = ""
            End With
        Catch ex As Exception
            myMsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False for non-numeric input, because the function then ends without a Return and
    ''' yields the Boolean default, and also for infinity or NaN.
    ''' </summary>
    Private Function isNumericNotInfinity(ByVal x As Object) As Boolean
        If IsNumeric(x) Then
            If Double.IsInfinity(CDbl(x)) Or Double.IsNaN(CDbl(x)) Then Return False
            Return True
        End If
    End Function

    Private Sub cmbAverage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAverage.SelectedIndexChanged
        ' Index 0 is the placeholder. Each grouping has its own frmSupport, so the three result
        ' windows can be open at once and each is refilled on its next run.
        If cmbAverage.SelectedIndex = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Select Case cmbAverage.Text
            Case "Industry"
                doAverages("Industry", fIndustry)
            Case "Sector"
                doAverages("Sector", fSector)
            Case "SIC Code"
                doAverages("SIC Code", fSIC)
        End Select
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Created with the form and reused, so each run refills the same window instead of opening a
    ''' new one.
    ''' </summary>
    Dim fDecile As frmSupport = New frmSupport
    Dim fIndustry As frmSupport = New frmSupport
    Dim fSector As frmSupport = New frmSupport
    Dim fSIC As frmSupport = New frmSupport
    ''' <summary>
    ''' Starts one calcDeciles thread per "value" column, waits for all, and writes a table to
    ''' fDecile. Rows 0 to 9 hold the cut-offs for deciles 1 to 10, row 10 is left blank, and from
    ''' row 11 on each dg1 row shows its decile number per column.
    ''' </summary>
    Private Sub btnDeciles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeciles.Click
        ' Matches the ten-row minimum in calcDeciles, which would otherwise exit and leave zeros.
        If dg1.RowCount < 10 Then
            myMsgBox("Decile calculations require at least 10 stocks in your subset")
            Exit Sub
        End If
        Dim thrList As List(Of Threading.Thread) = New List(Of System.Threading.Thread)
        Dim calcByColumn As Dictionary(Of String, frmSecurity.clsCalcDecile) = New Dictionary(Of String, frmSecurity.clsCalcDecile)

        fDecile.Text = Me.Text & " Deciles"
        fDecile.DataGrid1.Columns.Clear()
        fDecile.DataGrid1.Columns.Add("Stock Name", "Stock Name")
        For Each col As DataGridViewColumn In dg1.Columns
            If col.Tag = "value" Then
                fDecile.DataGrid1.Columns.Add(col.Name, col.HeaderText)
                Dim c As frmSecurity.clsCalcDecile = New frmSecurity.clsCalcDecile
                c.dg = dg1
                c.columnName = col.Name

                Dim t As Threading.Thread = New System.Threading.Thread(AddressOf c.calcDeciles)
                thrList.Add(t)
                calcByColumn.Add(col.Name, c)
                t.Start()
            End If
        Next
        Dim n As Integer = thrList.Count
        Dim currText As String
        currText = Me.Text
        enableGroupCalculations(False)
        While n > 0
            n = 0
            For Each t As Threading.Thread In thrList
                If t.IsAlive Then n += 1
            Next
            Me.Text = "Calculations remaining: " & n.ToString
            Application.DoEvents()
        End While
        thrList = Nothing
        Me.Text = "Calculations complete, tabulating data"
        Application.DoEvents()
        With fDecile.DataGrid1
            ' RowCount + 11 rows: ten cut-off rows, one blank separator, then one row per stock.
            .Rows.Add(dg1.RowCount + 11)
            For i = 1 To 10
                .Item(0, i - 1).Value = "Decile " & i.ToString
                For Each s As String In calcByColumn.Keys
                    .Item(s, i - 1).Value = calcByColumn.Item(s).getDecile(i)
                Next
            Next
            For i = 0 To dg1.RowCount - 1
                ' Column 0 of dg1 supplies the row label, under the Stock Name column added first.
                .Item(0, i + 11).Value = dg1.Item(0, i).Value
                For Each s As String In calcByColumn.Keys
                    .Item(s, i + 11).Value = FormatNumber(calcByColumn.Item(s).getRank(i), 0)
                Next
            Next
        End With
        enableGroupCalculations(True)
        Me.Text = currText
        fDecile.Show()
        fDecile.DataGrid1.AutoResizeColumns()
        fDecile.BringToFront()
    End Sub

    ''' <summary>
    ''' While worker threads read dg1, the grid and the buttons that start another run are off, so
    ''' neither a sort nor a second run can change the rows the threads read.
    ''' </summary>
    Private Sub enableGroupCalculations(ByVal enabled As Boolean)
        dg1.Enabled = enabled
        btnDeciles.Enabled = enabled
        cmbAverage.Enabled = enabled
    End Sub

    Private Sub txtFind_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyUp
        ' Pressing Enter in the search box runs the search.
        If e.KeyCode = Keys.Enter Then btnSearch.PerformClick()
    End Sub

    ''' <summary>
    ''' Selects and scrolls to the first row whose stock name, or ticker when chkTickers is checked,
    ''' starts with the text, ignoring case. The status label is set only when no row matches.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        If txtFind.Text = "" Then Exit Sub
        For i = 0 To dg1.Rows.Count - 1
            If chkTickers.CheckState = CheckState.Checked Then 'search for tickers
                If security.ContainsKey(CStr(dg1.Item("Stock Name", i).Value)) Then 'get value of stock name and set value in security dictionary to this value
                    'if ticker found in list of stock tickers
                    If security.Item(CStr(dg1.Item("Stock Name", i).Value)).stockTicker.ToLower.StartsWith(txtFind.Text.ToLower) Then
                        'select row associated with ticker
                        dg1.Rows(i).Selected = True
                        dg1.FirstDisplayedScrollingRowIndex = i
                        Exit Sub
                    End If
                End If
            Else 'search for stock name
                If dg1.Item("Stock Name", i).Value.ToString.ToLower.StartsWith(txtFind.Text.ToLower) Then
                    dg1.Rows(i).Selected = True
                    dg1.FirstDisplayedScrollingRowIndex = i
                    Exit Sub
                End If
            End If
        Next
        setlabeltext(Me.lblStatus, "Unable to find a matching stock/ticker", Color.LightGreen, Color.Black)
    End Sub
End Class
