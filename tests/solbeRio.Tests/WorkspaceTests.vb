Imports System.IO
Imports System.Reflection

''' <summary>
''' The workspace jobs around the valuation grid through the program's own handlers: Calculate for
''' All and its dataset window, the details window, Edit Data, the workspace's copy menu, screen
''' layout and temporary files. Jobs the demo blocks run behind the check.
''' </summary>
Public Class WorkspaceTests
    Implements IClassFixture(Of StandInServer)
    ''' <summary>
    ''' Reaches the private fields and handlers of the program's forms and controls.
    ''' </summary>
    Private Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' The default form instances; datasetWindow returns the one that Calculate for All fills.
    ''' </summary>
    Private Shared ReadOnly forms As Global.solbeRio.My.MyProject.MyForms = Global.solbeRio.My.MyProject.Forms

    ''' <summary>Stock A to L in turn; the prices' text order differs from their numeric order.</summary>
    Private Shared ReadOnly prices() As String = {"40", "9", "131.2", "10", "55", "100", "5", "25", "300", "12", "80", "20"}

    ''' <summary>Twelve stocks in three sectors, read as the loader reads a dataset.</summary>
    Public Sub New(ByVal server As StandInServer)
        ' reset leaves the Demo state, so the signed-in state is set over it: demo-blocked jobs
        ' run past the check, and the sign-in time is fresh.
        reset()
        boolDemoVersion = False
        emailAdd = "pat@firm.example"
        strAuthString = cLoggedIn & " as " & emailAdd
        timeLastChecked = Now
        ' Emptied so that the loader below fills it with exactly the twelve stocks.
        security = New Dictionary(Of String, clsSecurity)
        Dim lines As New List(Of String)
        For i As Integer = 0 To prices.Length - 1
            ' Chr(65 + i) gives the letters A to L, so i = 10 is "Stock K".
            Dim n As String = "Stock " & Chr(65 + i) & "="
            lines.AddRange({n & "Sector=" & {"Energy", "Retail", "Banks"}(i Mod 3) & "=Denominators=Default=1=Shares Outstanding=100",
                            n & "Industry=Industry " & i Mod 2, n & "SIC Code=" & 1000 + i Mod 4, n & "Yahoo Ticker=T" & Chr(65 + i),
                            n & "Market Price=" & prices(i), n & "Annual Dividend=1", n & "Growth Rate=0.03", n & "Discount Rate=0.08",
                            n & "Net Income=30=Numerator=3000=Denominator=Default=Scaling=1", n & "Sales=50=Numerator=5000=Denominator=Default=Scaling=1"})
        Next
        Dim loader As New clsProcessDataContents With {.contents = String.Join(Environment.NewLine, lines)}
        ' The loader turns the joined lines into the stocks of the security dictionary, as a
        ' dataset file would.
        loader.processDataSubString()
        ' Run after loading, so the lists are built from all twelve stocks.
        initializeLists()
    End Sub

    ''' <summary>The workspace after Calculate with the one-stage dividend model for the first stock.</summary>
    Friend Shared Function calculated() As frmValuation
        Dim v As New frmValuation
        initialize()
        addDescriptions()
        ' The same set-up as frmValuation's load: the private grid wrapper and the model tree.
        GetType(frmValuation).GetField("dgData", flags).SetValue(v, New clsGrdData With {.dg = v.DataGridView1})
        GetType(frmValuation).GetMethod("addVTModels", flags).Invoke(v, Nothing)
        v.acceptSelections()
        v.TreeView1.SelectedNode = v.TreeView1.Nodes.Find(cmDiv1, True)(0)
        ' Rate choice "1" uses the stock's own Discount Rate of 0.08, which gives 1 x 1.03 / (0.08
        ' - 0.03) = 20.6 for Stock A.
        v.tvDisc1.SelectedNode = v.tvDisc1.Nodes(0).Nodes("1")
        GetType(frmValuation).GetMethod("showSelections", flags).Invoke(v, Nothing)
        v.showparameters(True)
        ' Unlike in ValuationTests, Calculate is pressed through the button's own click handler.
        click(v.cmdCalculate)
        Return v
    End Function

    ''' <summary>Calculate for All's dataset window.</summary>
    Private Shared Function datasetWindow() As frmSecurity
        click(calculated().btnCalculateAll)
        ' Calculate for All fills the default frmSecurity instance, so that instance is the window
        ' returned.
        Return forms.frmSecurity
    End Function

    Private Shared Function column(ByVal dg As DataGridView, ByVal name As String) As String
        ' A column's values in row order, joined with commas; empty cells give empty items.
        Return String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).Value)))
    End Function

    Private Shared Function rowOf(ByVal dg As DataGridView, ByVal label As String) As Integer
        Return dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = label).Index
    End Function

    Private Shared Function frozen(ByVal dg As DataGridView) As String
        ' The Frozen flags of the first five columns joined with commas, for example
        ' "True,True,False,False,False".
        Return String.Join(",", dg.Columns.Cast(Of DataGridViewColumn).Take(5).Select(Function(c) c.Frozen))
    End Function

    Private Shared Function clipLines() As String()
        ' Carriage returns are dropped and trailing line feeds trimmed before the split, so both
        ' line endings compare alike.
        Return Clipboard.GetText.Replace(vbCr, "").TrimEnd(vbLf(0)).Split(vbLf(0))
    End Function

    <Fact>
    Public Sub CalculateForAllFillsTheDatasetWindowThatSortsFindsFreezesAndCopies()
        Dim f As frmSecurity = datasetWindow()
        Dim dg As DataGridView = f.dg1
        Assert.Equal("Stock A,Stock B,Stock C,Stock D,Stock E,Stock F,Stock G,Stock H,Stock I,Stock J,Stock K,Stock L", column(dg, "Stock Name"))
        Assert.Equal("Energy", dg("Sector", 0).Value)
        dg.Sort(dg.Columns("Market Price"), System.ComponentModel.ListSortDirection.Ascending)
        ' Read back as numbers the order is numeric; a text sort would put "10" before "5".
        Assert.Equal("5,9,10,12,20,25,40,55,80,100,131.2,300", String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) myToSingle(r.Cells("Market Price").Value))))

        ' When unchecked, the search matches stock names without regard to case.
        f.chkTickers.Checked = False
        f.txtFind.Text = "stock c"
        click(f.btnSearch)
        Assert.True(dg.Rows(rowOf(dg, "Stock C")).Selected)
        f.chkTickers.Checked = True
        ' When checked, it matches tickers instead: "tk" finds TK, the ticker of Stock K.
        f.txtFind.Text = "tk"
        click(f.btnSearch)
        Assert.True(dg.Rows(rowOf(dg, "Stock K")).Selected)

        ' Unchecking a wider freeze keeps the narrower ones still checked.
        click(f.FreezeFirst4ColumnsToolStripMenuItem)
        Assert.Equal("True,True,True,True,False", frozen(dg))
        click(f.FrToolStripMenuItem)
        click(f.FreezeFirst4ColumnsToolStripMenuItem)
        Assert.Equal("True,True,False,False,False", frozen(dg))
        click(f.FrToolStripMenuItem)
        Assert.Equal("False,False,False,False,False", frozen(dg))
        dg.Columns(0).Width = 5
        ' Widths are fitted to the content, so the 5-pixel column grows.
        click(f.ResizeColumnWidthsToolStripMenuItem)
        Assert.True(dg.Columns(0).Width > 5)

        dg.ClearSelection()
        ' After the price sort, the first row is Stock G, the cheapest at 5.
        dg(0, 0).Selected = True
        click(f.CopySelectionToolStripMenuItem)
        ' The column header comes first, and each line begins with a tab before the first column.
        Assert.Equal({vbTab & "Stock Name", vbTab & "Stock G"}, clipLines)
        click(f.CopyAllToolStripMenuItem)
        ' One header line and twelve stock lines.
        Assert.Equal(13, clipLines.Length)
        Assert.StartsWith(vbTab & "Stock I" & vbTab & "Banks", clipLines(12))
    End Sub

    <Fact>
    Public Sub CompareGivesEachStocksDifferenceFromItsGroupAverageLeavingOutTrimmedOutliers()
        Dim f As frmSecurity = datasetWindow()
        ' cmbCompare holds comboBoxItems, so the Market Price entry is found by its strItem.
        f.cmbCompare.SelectedIndex = f.cmbCompare.Items.Cast(Of comboBoxItems).ToList.FindIndex(Function(c) c.strItem = "Market Price")
        f.cmbCompareBy.SelectedItem = "Sector"
        click(f.btnCompare)
        ' Energy is A, D, G and J: (40 + 10 + 5 + 12) / 4.
        Assert.Equal("16.7500,42.2500,137.8000", String.Join(",", column(f.dgCompare, "indavg").Split(","c).Take(3)))
        ' Stock A is in the first row: 40 - 16.75 = 23.25.
        Assert.Equal("23.2500", f.dgCompare("dev", 0).Value)

        ' At 5% of twelve prices the cut-offs are the second lowest (9) and second highest (131.2):
        ' G (5) and I (300) are left out, and C, at the cut-off, stays in.
        click(f.wpct5)
        click(f.btnCompare)
        ' Without G, Energy averages (40 + 10 + 12) / 3 = 20.6667; without I, Banks averages
        ' (131.2 + 100 + 20) / 3 = 83.7333; Retail keeps all four stocks.
        Assert.Equal("20.6667,42.2500,83.7333", String.Join(",", column(f.dgCompare, "indavg").Split(","c).Take(3)))
        ' The left-out stocks, G and I, get N/A rather than a difference.
        Assert.Equal("19.3333,-33.2500,47.4667,-10.6667,12.7500,16.2667,N/A,-17.2500,N/A,-8.6667,37.7500,-63.7333", column(f.dgCompare, "dev"))
        ' Back to no trimming, so the next groupings use every stock.
        click(f.wpct0)

        f.cmbCompareBy.SelectedItem = "SIC Code"
        click(f.btnCompare)
        ' SIC code 1000 covers stocks A, E and I: (40 + 55 + 300) / 3 = 131.6667; the average
        ' column's header names the grouping.
        Assert.Equal({"SIC Code Average", "1000", "131.6667"}, {f.dgCompare.Columns("indavg").HeaderText, f.dgCompare("SIC Code", 0).Value, f.dgCompare("indavg", 0).Value})
        f.cmbCompareBy.SelectedItem = "Industry"
        click(f.btnCompare)
        Assert.Equal("Industry 0", f.dgCompare("Industry", 0).Value)
    End Sub

    <Fact>
    Public Sub GroupAveragesAndDecilesFillTheirWindowsAndDecilesNeedTenStocks()
        ' The demo calculates six stocks, too few for deciles.
        boolDemoVersion = True
        Dim f As frmSecurity = datasetWindow()
        Assert.Equal(6, f.dg1.RowCount)
        ' The OK press answers the dialog that the deciles click brings up.
        Assert.True(DatasetTests.answering(Sub() click(f.btnDeciles), press("OK")))
        ' fDecile is private; it stays hidden while deciles are refused.
        Dim d As frmSupport = GetType(frmSecurity).GetField("fDecile", flags).GetValue(f)
        Assert.False(d.Visible)

        ' Outside the demo the window is filled again, this time with all twelve stocks.
        boolDemoVersion = False
        f = datasetWindow()
        ' Picking a grouping in cmbAverage opens the group averages window held in the private
        ' field fSector.
        f.cmbAverage.SelectedItem = "Sector"
        Dim w As frmSupport = GetType(frmSecurity).GetField("fSector", flags).GetValue(f)
        Assert.True(w.Visible)
        Assert.Equal("Energy,Retail,Banks", column(w.DataGrid1, "Sector"))
        ' These are the same sector averages that Compare finds without trimming.
        Assert.Equal("16.7500,42.2500,137.8000", column(w.DataGrid1, "Market Price"))

        ' Cut-offs every second price from the top; each stock's rank from row 11 in grid order.
        click(f.btnDeciles)
        Assert.True(d.Visible)
        Assert.Equal("100,55,25,12,9,5,5,5,5,5,,3,5,1,5,2,1,6,3,1,4,2,4", column(d.DataGrid1, "Market Price"))
        Assert.Equal("Decile 1", d.DataGrid1(0, 0).Value)
        ' Row 11 holds the first stock, after the ten cut-off rows and one blank row.
        Assert.Equal("Stock A", d.DataGrid1(0, 11).Value)
        d.Hide()
        w.Hide()
    End Sub

    <Fact>
    Public Sub DetailsWindowCopiesWithAndWithoutHeadersFindsFreezesAndHidesOnClose()
        calculated()
        ' calculated opens and fills the details window, which is kept in the global fDetails.
        Dim d As frmSupport = fDetails
        Assert.True(d.Visible)
        Dim g As DataGridView = d.DataGrid1
        g.ClearSelection()
        g(0, 1).Selected = True
        click(d.CopySelectionCTRLCToolStripMenuItem)
        ' With headers, the stock name heads the column and each line begins with a tab.
        Assert.Equal({vbTab & "Stock A", vbTab & "Current Dividend (D0)"}, clipLines)
        click(d.CopySelectionWithoutHeadersToolStripMenuItem)
        Assert.Equal({"Current Dividend (D0)"}, clipLines)
        click(d.CopyAllToolStripMenuItem)
        ' Stock A's value: 1 x 1.03 / (0.08 - 0.03) = 20.6.
        Assert.Contains(vbTab & "Intrinsic Value = D1/(k-g)" & vbTab & "20.6000", clipLines)

        d.ToolStripTextBox1.Text = "k - g"
        ' OnKeyUp is protected on ToolStripControlHost, so Enter in the search box is raised by
        ' reflection; the search moves the current cell to the matching row.
        GetType(ToolStripControlHost).GetMethod("OnKeyUp", flags).Invoke(d.ToolStripTextBox1, {New KeyEventArgs(Keys.Enter)})
        Assert.Equal(rowOf(g, "k - g"), g.CurrentCell.RowIndex)
        click(d.FreezeFirstColumnToolStripMenuItem)
        Assert.True(g.Columns(0).Frozen)
        click(d.ToolStripMenuItem2)
        ' One menu item makes the window half transparent, and the other clears TopMost.
        Assert.Equal(0.5, d.Opacity)
        click(d.ToolStripMenuItem1)
        Assert.False(d.TopMost)
        d.Close()
        ' Closing only hides the window, so the global fDetails stays usable.
        Assert.False(d.Visible)
        Assert.False(d.IsDisposed)
    End Sub

    Private Shared Function everyWindowEnabled() As Boolean
        ' A window left disabled by a modal dialog makes this False.
        Return Application.OpenForms.Cast(Of Form).All(Function(f) f.Enabled)
    End Function

    ''' <summary>Opens Edit Data through item, runs act in it and closes it; a failure inside is raised here. Every window is enabled again after.</summary>
    Private Shared Sub editData(ByVal item As Object, ByVal act As Action(Of frmDataEdit))
        ' A failed assertion inside the dialog is kept and thrown after the dialog closes, so the
        ' Close press always runs.
        Dim failure As Exception = Nothing
        Assert.True(DatasetTests.answering(Sub() click(item),
                                           Sub(f)
                                               Try
                                                   act(CType(f, frmDataEdit))
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                               CType(f, frmDataEdit).btnClose.PerformClick()
                                           End Sub))
        If failure IsNot Nothing Then Throw failure
        Assert.True(everyWindowEnabled())
    End Sub

    ''' <summary>The cells of the field's row in the given columns.</summary>
    Private Shared Function cells(ByVal f As frmDataEdit, ByVal field As String, ByVal ParamArray names() As String) As String()
        Dim r As Integer = rowOf(f.dgFSA, field)
        ' Looks up cells by column name in the row whose first cell is the field.
        Return names.Select(Function(n) CStr(f.dgFSA(n, r).Value)).ToArray
    End Function

    <Fact>
    Public Sub EditDataChangesAValueTheModelRecalculatesWithAndResetsAndPastesValues()
        Dim v As frmValuation = calculated()
        editData(v.btnPasteExcel, Sub(f)
                                      Dim r As Integer = rowOf(f.dgFSA, "Annual Dividend")
                                      ' Editing through the grid's editing control and EndEdit
                                      ' commits the value the way typing does.
                                      f.dgFSA.CurrentCell = f.dgFSA("Current Value", r)
                                      f.dgFSA.BeginEdit(True)
                                      f.dgFSA.EditingControl.Text = "2"
                                      f.dgFSA.EndEdit()
                                      ' With the default denominator of 1, the per-share value
                                      ' equals the typed 2.
                                      Assert.Equal({"2.0000"}, cells(f, "Annual Dividend", "Current Per Share Value"))
                                  End Sub)
        click(v.cmdCalculate)
        ' 2 x 1.03 / (0.08 - 0.03)
        Assert.Equal(41.2, myToSingle(v.DataGridView1(1, rowOf(v.DataGridView1, "Calculated Value")).Value), 3)

        editData(v.EditAllDataToolStripMenuItem, Sub(f)
                                                     ' Reset returns the edited dividend to the dataset's
                                                     ' value of 1.
                                                     click(f.btnResetDataset)
                                                     Assert.Equal({"1.0000"}, cells(f, "Annual Dividend", "Current Value"))
                                                     click(f.CopyFieldsAndCurrentValuesToolStripMenuItem)
                                                     ' Copied lines hold a field and its value, separated
                                                     ' by a tab; Net Income's current value is its
                                                     ' numerator, 3000.
                                                     Assert.Contains("Net Income" & vbTab & "3,000.0000", clipLines)
                                                     ' Two lines in the same tab-separated form, which
                                                     ' the paste item reads back.
                                                     Clipboard.SetText("Net Income" & vbTab & "6000" & Environment.NewLine & "Annual Dividend" & vbTab & "1.5")
                                                     click(f.PasteFieldsAndCurrentValuesToolStripMenuItem)
                                                     ' The pasted text is kept as typed, while the
                                                     ' per-share column is formatted.
                                                     Assert.Equal({"6000", "6,000.0000"}, cells(f, "Net Income", "Current Value", "Current Per Share Value"))
                                                     Assert.Equal({"1.5000"}, cells(f, "Annual Dividend", "Current Per Share Value"))
                                                 End Sub)
        ' After Edit Data closes, the stock holds the pasted values; getValue returns a Single.
        Assert.Equal({6000.0F, 1.5F}, {security("Stock A").getValue("Net Income"), security("Stock A").getValue("Annual Dividend")})
    End Sub

    <Fact>
    Public Sub ChangePasswordLeftWithRunDemoLeavesEveryWindowEnabled()
        Dim v As frmValuation = calculated()
        ' The dialog opens on its Change Password tab; Run Demo is on the Sign In tab.
        Assert.True(DatasetTests.answering(Sub() click(v.ChangePasswordToolStripMenuItem),
                                           Sub(f)
                                               CType(f, frmAuthenticate).TabControl1.SelectedIndex = 0
                                               ' press finds the button by its text with "&"
                                               ' removed.
                                               press("Run Demo")(f)
                                           End Sub))
        ' Leaving the dialog this way must keep the workspace and details windows enabled.
        Assert.True(everyWindowEnabled())
        ' Run Demo switches the program to the demo.
        Assert.True(boolDemoVersion)
    End Sub

    <Fact>
    Public Sub EditAllDataChangesDenominatorsAndKeepsThemWhenOpenedAgain()
        Dim v As frmValuation = calculated()
        editData(v.EditAllDataToolStripMenuItem, Sub(f)
                                                     Dim pickSharesOutstanding = Sub(field As String)
                                                                                     Dim c As Rectangle = f.dgFSA.GetCellDisplayRectangle(f.dgFSA.Columns("Denominator").Index, rowOf(f.dgFSA, field), False)
                                                                                     ' A left-button release over the row's Denominator
                                                                                     ' cell is raised by reflection, since OnMouseUp is
                                                                                     ' protected, so the pick below applies to that row.
                                                                                     GetType(Control).GetMethod("OnMouseUp", flags).Invoke(f.dgFSA, {New MouseEventArgs(MouseButtons.Left, 1, c.X + 2, c.Y + 2, 0)})
                                                                                     f.tsCmbDenom.SelectedItem = "Shares Outstanding"
                                                                                 End Sub
                                                     pickSharesOutstanding("Net Income")
                                                     ' 3000 / 100 shares = 30 per share.
                                                     Assert.Equal({"Shares Outstanding", "100.0000", "30.0000"}, cells(f, "Net Income", "Denominator", "Denominator Value", "Current Per Share Value"))
                                                     ' The denominator picked last time is applied to another row too.
                                                     pickSharesOutstanding("Sales")
                                                     Assert.Equal({"Shares Outstanding", "100.0000", "50.0000"}, cells(f, "Sales", "Denominator", "Denominator Value", "Current Per Share Value"))
                                                 End Sub)
        editData(v.EditAllDataToolStripMenuItem, Sub(f)
                                                     ' The choice is stored on the stock, so it survives
                                                     ' reopening Edit Data.
                                                     Assert.Equal("Shares Outstanding", security("Stock A").getDefDenomName("Net Income"))
                                                     f.cmbDenom.SelectedItem = "Shares Outstanding"
                                                     Assert.Equal("100.0000", f.txtDenom.Text)
                                                     f.txtDenom.Text = "200"
                                                     click(f.btnDenOK)
                                                     ' A denominator of 200 halves the per-share value:
                                                     ' 3000 / 200 = 15.
                                                     Assert.Equal({"200.0000", "15.0000"}, cells(f, "Net Income", "Denominator Value", "Current Per Share Value"))
                                                     click(f.btnUseAll)
                                                     ' Use All applies that denominator to other rows
                                                     ' too, such as Sales: 5000 / 200 = 25.
                                                     Assert.Equal({"Shares Outstanding", "200.0000", "25.0000"}, cells(f, "Sales", "Denominator", "Denominator Value", "Current Per Share Value"))
                                                     click(f.btnDatasetDenom)
                                                     ' The dataset denominator has a blank name and a
                                                     ' value of 1, so the raw 5000 shows.
                                                     Assert.Equal({"", "1.0000", "5,000.0000"}, cells(f, "Sales", "Denominator", "Denominator Value", "Current Per Share Value"))
                                                     click(f.btnAddDenon)
                                                     ' The added denominator appears in both lists, after
                                                     ' the two that were already there.
                                                     Assert.Equal({"Default", "Shares Outstanding", "My Number of Shares"}, f.cmbDenom.Items.Cast(Of String))
                                                     Assert.Equal({"Default", "Shares Outstanding", "My Number of Shares"}, f.tsCmbDenom.Items.Cast(Of String))
                                                 End Sub)
    End Sub

    <Fact>
    Public Sub WorkspaceCopiesSelectionAllFieldNamesStockNamesSelectedNamesAndTickers()
        Dim v As frmValuation = calculated()
        Dim dg As DataGridView = v.DataGridView1
        boolDemoVersion = True
        Clipboard.SetText("before")
        click(v.CopySelectionToolStripMenuItem)
        ' In the demo the copy is refused: the clipboard keeps its text, and the status label
        ' explains why.
        Assert.Equal("before", Clipboard.GetText)
        Assert.Equal("You cannot copy in the demo/evaluation versions", v.lblStatus.Text)
        boolDemoVersion = False
        dg.ClearSelection()
        dg(1, rowOf(dg, "Market Price")).Selected = True
        click(v.CopySelectionToolStripMenuItem)
        ' The value column's header line, then the market price, each after a leading tab.
        Assert.Equal({vbTab & "Value", vbTab & "40.000"}, clipLines)
        click(v.CopyAllToolStripMenuItem)
        Assert.Equal(vbTab & "Stock A" & vbTab & "Value" & vbTab & "Raw Value", clipLines(0))
        ' Stock A's 20.6 at five decimals, followed by its raw value column.
        Assert.Contains(vbTab & "Calculated Value" & vbTab & "20.60000" & vbTab, clipLines)
        click(v.CopyFieldNamesToolStripMenuItem)
        Assert.StartsWith("Stock Name" & vbTab & "Sector" & vbTab & "Industry" & vbTab & "SIC Code" & vbTab & "Market Price" & vbTab, Clipboard.GetText)
        ' The flag is a string; setting it to "False" drops Stock B from the selected names only.
        security("Stock B").stockSelected = "False"
        click(v.CopyStocKNamesToolStripMenuItem)
        ' Names come in the dictionary's insertion order, Stock A to Stock L.
        Assert.Equal(security.Keys, clipLines)
        click(v.CopyNamesOfSeLectedStocksToolStripMenuItem)
        Assert.Equal(security.Keys.Where(Function(k) k <> "Stock B"), clipLines)
        click(v.CopyTickersToolStripMenuItem)
        ' Each ticker is "T" plus the stock's letter.
        Assert.Equal(security.Keys.Select(Function(k) "T" & k.Last), clipLines)
    End Sub

    <Fact>
    Public Sub LayoutIsSavedBesideTheProgramRestoredAndDefaultedAndTemporaryFilesAreDeleted()
        ' A folder of this test's own, which serves as both the program folder and the temporary
        ' folder.
        Dim dir As String = Path.Combine(Path.GetTempPath, "layout" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "vt"))
        ' The globals are put back in Finally, since the later tests share them.
        Dim oldStartup As String = appStartupPath, oldTemp As String = tempFilePath
        Try
            appStartupPath = dir
            tempFilePath = dir & Path.DirectorySeparatorChar
            Dim v As frmValuation = calculated()
            Dim half As Integer = v.splitTop.Width \ 2
            v.splitTop.SplitterDistance = half
            ' Bold starts on, so one click turns it off for the tree and both grid styles.
            click(v.BoldFontToolStripMenuItem)
            Assert.False(v.BoldFontToolStripMenuItem.Checked)
            Assert.Equal({False, False, False}, {v.TreeView1.Font.Bold, v.DataGridView1.DefaultCellStyle.Font.Bold, v.DataGridView1.AlternatingRowsDefaultCellStyle.Font.Bold})
            click(v.SaveLayoutToolStripMenuItem)
            Dim saved() As String = File.ReadAllLines(Path.Combine(dir, settingsFile))
            ' The splitter is saved as a fraction of the width, 0.5 here, in the settings file
            ' next to the program.
            Assert.Contains("SplitTop=0.50000", saved)
            Assert.Contains("FontBold=False", saved)

            click(v.DefaultScreenLayoutToolStripMenuItem)
            ' The default layout puts the splitter at a third of the width and turns bold back on.
            Assert.Equal(CInt(v.splitTop.Width * 0.33), v.splitTop.SplitterDistance)
            Assert.True(v.DataGridView1.DefaultCellStyle.Font.Bold)
            click(v.RestoreLayoutToolStripMenuItem)
            ' Restoring reads the file back, which gives the saved splitter position and bold off.
            Assert.Equal(half, v.splitTop.SplitterDistance)
            Assert.False(v.BoldFontToolStripMenuItem.Checked)
            Assert.False(v.DataGridView1.DefaultCellStyle.Font.Bold)
            v.DataGridView1.Columns(0).Width = 5
            click(v.AutofitToolStripMenuItem)
            Assert.True(v.DataGridView1.Columns(0).Width > 5)

            For Each n As String In {"a.xls", "b.zip", "c.txtvt", "d.txt"}
                ' Empty files of four kinds; only the .txt file is left after the delete.
                File.WriteAllText(Path.Combine(dir, "vt", n), "")
            Next
            click(v.DeleteTemporaryFilesToolStripMenuItem)
            Assert.Equal({"d.txt"}, Directory.GetFiles(Path.Combine(dir, "vt")).Select(Function(x) Path.GetFileName(x)))
        Finally
            appStartupPath = oldStartup
            tempFilePath = oldTemp
            ' Removes the test's own folder together with the saved layout.
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
