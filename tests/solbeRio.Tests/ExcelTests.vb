Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The export jobs behind the demo check, through each window's own export handler; the cells
''' are read back from the Excel stand-in's workbook.
''' </summary>
Public Class ExcelTests
    Implements IClassFixture(Of StandInServer)
    ''' <summary>
    ''' Reaches private instance methods such as frmValuation.downloadDataMenu.
    ''' </summary>
    Private Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New(ByVal server As StandInServer)
        reset()
        DatasetTests.loadDataset()
        ' These values let the exports pass the demo check that guards them.
        boolDemoVersion = False
        emailAdd = "pat@firm.example"
        strAuthString = cLoggedIn & " as " & emailAdd
        timeLastChecked = Now
    End Sub

    Private Shared Function sheet(ByVal name As String) As Excel.Worksheet
        ' Single throws when the sheet is missing or appears twice, so each lookup also checks
        ' that an export did not add a duplicate sheet.
        Return myExcel.Workbooks(1).Worksheets.Cast(Of Excel.Worksheet).Single(Function(s) s.Name = name)
    End Function

    ''' <summary>The sheet's cells from A1 to the given corner, row by row, "|" between cells.</summary>
    Private Shared Function cells(ByVal ws As Excel.Worksheet, ByVal corner As String) As String
        ' Value of a multi-cell range is a two-dimensional array. Enumerating it goes row by row,
        ' so "A1:B2" yields A1|B1|A2|B2, and empty cells become empty strings.
        Dim m(,) As Object = ws.Range("A1:" & corner).Value
        Return String.Join("|", m.Cast(Of Object).Select(Function(c) CStr(c)))
    End Function

    Private Shared Function asOf() As String
        ' The same stamp the exports write in A1; the comparison assumes the date does not change
        ' while the test runs.
        Return "As of " & Now.ToShortDateString
    End Function

    <Fact>
    Public Sub ValuationGridExportAddsTheModelsSheetAndAsksBeforeOverwriting()
        Dim v As frmValuation = WorkspaceTests.calculated()
        Dim dg As DataGridView = v.DataGridView1
        Dim r As Integer = dg.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells(0).Value) = "Calculated Value").Index
        ' Sheet row r + 2 matches grid row r because row 1 holds the "As of" stamp. For example,
        ' grid row 0 is written to B2.
        Dim value As String = "B" & r + 2
        ' The first export creates the sheet without asking, so no dialog opens and answering
        ' returns False.
        Assert.False(DatasetTests.answering(Sub() click(v.btnExportExcel), press("OK")))
        Dim ws As Excel.Worksheet = sheet("VMDMSM_1Stage")
        Assert.Equal(asOf(), ws.Range("A1").Value)
        Assert.Equal({"Calculated Value", dg(1, r).Value}, {ws.Range("A" & r + 2).Value, ws.Range(value).Value})

        ws.Range(value).Value = "edited"
        ' Exporting onto an existing sheet asks first; No leaves the edited cell untouched.
        Assert.True(DatasetTests.answering(Sub() click(v.btnExportExcel), press("No")))
        Assert.Equal("edited", ws.Range(value).Value)
        Assert.True(DatasetTests.answering(Sub() click(v.btnExportExcel), press("Yes")))
        Assert.Equal(dg(1, r).Value, ws.Range(value).Value)
        ' Still two sheets after Yes, so the overwrite reused the model's sheet.
        Assert.Equal(2, myExcel.Workbooks(1).Worksheets.Count)
    End Sub

    <Fact>
    Public Sub GridWindowExportsItsTableAndComparisonToTheirOwnSheets()
        Dim v As frmValuation = WorkspaceTests.calculated()
        v.recalcAll(True)
        Dim g As frmSecurity = Global.solbeRio.My.MyProject.Forms.frmSecurity
        click(g.ExportToExcelToolStripMenuItem)
        ' A1 holds the window title and stamp, row 1 the column headers, and row 2 Alpha's values.
        ' The _Table and _Comp sheet names keep the table and the comparison apart.
        Assert.Equal(g.Text & " " & asOf() & "|Sector|Industry|SIC Code|Alpha Corp|Technology|Software|7372",
                     cells(sheet("VMDMSM;1Stage_Table"), "D2"))

        g.TabControl1.SelectedTab = g.tbComparisons
        ' The compare combo holds comboBoxItems, so the index is found by strItem.
        g.cmbCompare.SelectedIndex = g.cmbCompare.Items.Cast(Of comboBoxItems).ToList.FindIndex(Function(c) c.strItem = "Calculated Value")
        g.cmbCompareBy.SelectedItem = "Industry"
        g.btnCompare.PerformClick()
        click(g.ExportToExcelToolStripMenuItem)
        Assert.Equal(g.Text & " " & asOf() & "|Industry|Calculated Value|Alpha Corp|Software|" & CStr(g.dgCompare(2, 0).Value),
                     cells(sheet("VMDMSM;1Stage_Comp"), "C2"))
        g.Hide()
    End Sub

    <Fact>
    Public Sub DetailsWindowExportsItsWorking()
        WorkspaceTests.calculated()
        click(fDetails.ExportToExcelToolStripMenuItem)
        Assert.Equal(fDetails.Text & " " & asOf() & "||||Current Dividend (D0)|" & CStr(fDetails.DataGrid1(1, 1).Value),
                     cells(sheet("VMDMSM;1Stage"), "B3"))
        fDetails.Hide()
    End Sub

    <Fact>
    Public Sub ViewerStatementExportsWithoutTheColumnLetters()
        Dim viewer As New frmViewer
        Try
            viewer.Show()
            viewer.btnViewExcel.PerformClick()
            ' The sheet name comes from the grid's Tag through the same convertSheetName
            ' conversion.
            Dim ws As Excel.Worksheet = sheet(New clsGARRERIAExcel().convertSheetName(viewer.dg.Tag))
            ' Grid row 0 goes straight to sheet row 2 beneath the title row, with no header of
            ' column letters.
            Assert.Equal(viewer.cmbDate1.Text & " " & viewer.cmbName1.Text & " " & asOf() & "||" & CStr(viewer.dg(0, 0).Value) & "|" & CStr(viewer.dg(1, 0).Value),
                         cells(ws, "B2"))
        Finally
            viewer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub HistoricalDataExportsTheSeries()
        Dim h As frmUSHistory = DataTests.plottedAAAYield()
        Try
            click(h.EToolStripMenuItem)
            ' The stamp in A1 and the series name in B1, then the first data row.
            Assert.Equal(asOf() & "|AAA Yield|" & CStr(h.dg1(0, 0).Value) & "|" & CStr(h.dg1(1, 0).Value),
                         cells(sheet(New clsGARRERIAExcel().convertSheetName(h.dg1.Tag)), "B2"))
        Finally
            h.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ExitFromTheStartScreenAfterAnExportClosesExcelWithoutAnError()
        Dim start As frmVTStartup = Global.solbeRio.My.MyProject.Forms.frmVTStartup
        start.Show()
        ' Cancelling the dataset dialog opened from the download menu leaves the start screen
        ' enabled.
        Assert.True(DatasetTests.answering(Sub() GetType(frmValuation).GetMethod("downloadDataMenu", flags).Invoke(New frmValuation, Nothing),
                                           Sub(f) click(CType(f, frmDataSelect).pbCancel)))
        Assert.True(start.Enabled)
        start.Hide()
        Dim viewer As New frmViewer
        ' The viewer's workbook lives in a separate Excel application from myExcel. vList must
        ' hold the viewer so that the cleanup can reach its workbook.
        viewer.secDisplayBook = New Excel.Application().Workbooks.Add()
        vList = New List(Of frmViewer) From {viewer}
        myExcel = New Excel.ApplicationClass
        myExcel.Workbooks.Add()
        ' Cleanup clears both myExcel and every listed viewer's secDisplayBook without raising an
        ' error.
        cleanExcelInstances()
        Assert.Null(myExcel)
        Assert.Null(viewer.secDisplayBook)
        viewer.Dispose()
    End Sub
End Class
