Imports System.IO
Imports System.Reflection

' The tests share the program's module state and its default forms, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The dataset jobs (subset, find, research links, problem spreadsheets) through the forms' own
''' handlers, on a dataset read by the program's loader. Ticker rules, filing types, SIC
''' descriptions and spreadsheets come from the stand-in server, as in the program.
''' </summary>
Public Class DatasetTests
    Implements IClassFixture(Of StandInServer)
    ''' <summary>
    ''' Holds the program's My.Forms object, so forms.frmSubset and forms.frmValuation are the same
    ''' default instances that the program's own handlers use. For example, the subset's accept
    ''' fills forms.frmValuation.cmbSecurity, which this test then reads.
    ''' </summary>
    Private Shared ReadOnly forms As Global.solbeRio.My.MyProject.MyForms = Global.solbeRio.My.MyProject.Forms

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from reset() module state
    ''' followed by a fresh load of the three stocks. Loading comes after reset so the reset cannot
    ''' clear the dataset just read.
    ''' </summary>
    Public Sub New(ByVal server As StandInServer)
        reset()
        loadDataset()
    End Sub

    ''' <summary>Runs act while a timer hands the first modal dialog it opens to answer; True when one opened.</summary>
    Friend Shared Function answering(ByVal act As Action, ByVal answer As Action(Of Form)) As Boolean
        ' Forms already open before act runs are recorded, so a modal form left open earlier is
        ' not taken for the one that act opens.
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim answered As Boolean = False
        ' A WinForms Timer ticks on the UI thread. When act blocks inside a modal loop, that loop
        ' pumps messages, so Tick runs while the dialog is up and can answer it.
        Using tm As New Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not before.Contains(x))
                                    ' The answered flag lets only the first new modal form be
                                    ' handed to answer; later ticks do nothing even if another
                                    ' dialog opens.
                                    If f Is Nothing OrElse answered Then Exit Sub
                                    answered = True
                                    answer(f)
                                End Sub
            tm.Start()
            ' If act opens no modal form, it returns, the timer is disposed and answered stays
            ' False. The Excel tests use this to check that no question was asked.
            act()
        End Using
        Return answered
    End Function

    ''' <summary>Three stocks read as the loader reads a dataset; Alpha's sector line lists its own denominators.</summary>
    Friend Shared Sub loadDataset()
        setTickerRules()
        ' The loader adds to the module-level security dictionary, so a new one keeps stocks from
        ' an earlier load out.
        security = New Dictionary(Of String, clsSecurity)
        ' Each line is stock=field=value, joined by newlines as a dataset file's contents would
        ' be. The dictionary keeps the order the stocks are read in (Alpha, Beta, Alpine), which
        ' the grid assertions below expect. Beta has two Subset lines, so it belongs to both Index
        ' A and Index B.
        Dim loader As New clsProcessDataContents With {.contents = String.Join(Environment.NewLine, {
            "Alpha Corp=Sector=Technology=Denominators=Shares Outstanding=100", "Alpha Corp=Industry=Software", "Alpha Corp=SIC Code=7372",
            "Alpha Corp=Yahoo Ticker=ALP", "Alpha Corp=Subset=Index A", "Alpha Corp=Market Price=20",
            "Beta Inc=Sector=Technology", "Beta Inc=Industry=Semiconductors", "Beta Inc=SIC Code=3674",
            "Beta Inc=Yahoo Ticker=BET", "Beta Inc=Subset=Index A", "Beta Inc=Subset=Index B", "Beta Inc=Market Price=30",
            "Alpine Foods=Sector=Consumer", "Alpine Foods=Industry=Grocery Stores", "Alpine Foods=SIC Code=5411",
            "Alpine Foods=Yahoo Ticker=ALF", "Alpine Foods=Subset=Index B", "Alpine Foods=Market Price=40"})}
        loader.processDataSubString()
        ' Runs after the read, so it sees all three stocks.
        initializeLists()
    End Sub

    ''' <summary>
    ''' Joins one column's cell values in grid row order, e.g. "Alpha Corp,Beta Inc,Alpine Foods".
    ''' CStr of an empty cell gives an empty string between the commas.
    ''' </summary>
    Private Shared Function shown(ByVal dg As DataGridView, ByVal column As String) As String
        Return String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(column).Value)))
    End Function

    ''' <summary>
    ''' Items are compared by their ToString text, so comboBoxItems entries compare by what they
    ''' display.
    ''' </summary>
    Private Shared Function items(ByVal cmb As ComboBox) As String()
        Return cmb.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray
    End Function

    <Fact>
    Public Sub SubsetByGroupsAndTickersLeavesOnlyTheSubsetInTheWorkspace()
        ' Alpha's sector line lists only Shares Outstanding, yet a Default denominator must still
        ' be present after the load.
        Assert.True(security("Alpha Corp").getDenominatorList.ContainsKey("Default"))
        Dim f As frmSubset = forms.frmSubset
        f.Show()
        f.setView()
        Assert.Equal("Alpha Corp,Beta Inc,Alpine Foods", shown(f.dg, "Stock Name"))
        Assert.Equal("ALP,BET,ALF", shown(f.dg, "Ticker"))

        ' Setting SelectedItem fires the form's own change handlers. Choosing a view refills
        ' cmbSIC with that view's groups, and choosing a group filters the grid.
        f.cmbSubset.SelectedItem = "View By Sector"
        f.cmbSIC.SelectedItem = "Technology"
        Assert.Equal("Alpha Corp,Beta Inc", shown(f.dg, "Stock Name"))
        ' The selector sets stockSelected on every stock, not only the viewed ones. In dictionary
        ' order this gives Alpha True, Beta True, Alpine False.
        f.cmbSelector.SelectedItem = "Select Only the Stocks Being Viewed, Unselect All Others"
        Assert.Equal("True,True,False", String.Join(",", security.Values.Select(Function(s) s.stockSelected)))
        f.cmbSubset.SelectedItem = "View By SIC Code"
        f.cmbSIC.SelectedItem = "5411"
        ' The tooltip on the code combo shows the industry of the chosen SIC code.
        Assert.Equal("Grocery Stores", f.ToolTip1.GetToolTip(f.cmbSIC))
        f.cmbSubset.SelectedItem = "View by Index"
        f.cmbSIC.SelectedItem = "Index B"
        Assert.Equal("Beta Inc,Alpine Foods", shown(f.dg, "Stock Name"))
        f.cmbSubset.SelectedItem = "View By Industry"
        ' Industries are listed alphabetically, not in load order (Software, Semiconductors,
        ' Grocery Stores).
        Assert.Equal({"Grocery Stores", "Semiconductors", "Software"}, items(f.cmbSIC))

        ' Tickers are matched regardless of case ("alp" finds ALP). An unknown ticker stops the
        ' accept, is reported in lblView, and leaves the form open.
        f.txtTickers.Text = "alp, ZZZ"
        f.btnAcceptTickers.PerformClick()
        Assert.Equal("Ticker: ZZZ was not found", f.lblView.Text)
        ' A newline after the comma is accepted as well. A successful accept hides the form and
        ' leaves only the matched stocks in the workspace's list.
        f.txtTickers.Text = "alp," & Environment.NewLine & "ALF"
        f.btnAcceptTickers.PerformClick()
        Assert.False(f.Visible)
        Assert.Equal({"Alpha Corp", "Alpine Foods"}, items(forms.frmValuation.cmbSecurity))

        ' The SIC Codes menu opens a frmSupport window with one row for each SICDescriptions
        ' entry, code in column 0 and description in column 1.
        click(f.SICCodesToolStripMenuItem)
        Dim list As frmSupport = Application.OpenForms.OfType(Of frmSupport).First(Function(w) w.Text = "SIC Code Descriptions")
        Assert.Equal(SICDescriptions.Count, list.DataGrid1.Rows.Count)
        Assert.Contains(list.DataGrid1.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(0).Value) = "7372" AndAlso CStr(r.Cells(1).Value) = "Prepackaged Software")
        ' Closed because the following tests share the program's open forms.
        list.Close()
    End Sub

    <Fact>
    Public Sub FindByNameAndTickerFirstAndNext()
        Dim v As frmValuation = forms.frmValuation
        ' Find searches the workspace's security list, which acceptSelections fills from the
        ' loaded stocks.
        v.acceptSelections()
        Dim f As frmFind = forms.frmFind
        f.Show()
        ' RadioButton1 searches names, case-insensitively. Find First lands on Alpha Corp; Find
        ' Next moves to the next name matching "al" (Alpine Foods) and skips Beta Inc.
        f.RadioButton1.Checked = True
        f.txtStockName.Text = "al"
        f.btnFindFirst.PerformClick()
        Assert.Equal("Alpha Corp", v.cmbSecurity.Text)
        f.btnFindNext.PerformClick()
        Assert.Equal("Found : Alpine Foods", f.lblStatus.Text)
        Assert.Equal("Alpine Foods", v.cmbSecurity.Text)
        ' RadioButton2 searches tickers, so "bE" finds BET.
        f.RadioButton2.Checked = True
        f.txtStockName.Text = "bE"
        f.btnFindFirst.PerformClick()
        Assert.Equal("Beta Inc", v.cmbSecurity.Text)
        f.txtStockName.Text = "zz"
        f.btnFindFirst.PerformClick()
        Assert.Equal("Ticker not found", f.lblStatus.Text)
        ' Hidden rather than closed, so the default instance stays usable.
        f.Hide()
    End Sub

    <Fact>
    Public Sub AnotherTickerWindowAddsOverridesSavesAndDeletesTickersInEveryWindow()
        Dim v As New frmValuation
        ' Before the logged-in values below are set, the first click only raises a message
        ' (answered with OK) and opens no window, so myInfoWindows is still Nothing.
        Assert.True(answering(Sub() click(v.btnNew), press("OK")))
        Assert.Null(myInfoWindows)
        boolDemoVersion = False
        emailAdd = "pat@firm.example"
        strAuthString = cLoggedIn & " as " & emailAdd
        timeLastChecked = Now

        ' With the assignments above in place, the same button opens a frmSupportLinks window,
        ' registered in myInfoWindows.
        click(v.btnNew)
        Dim w As frmSupportLinks = myInfoWindows(0)
        ' The first filing-type item is a prompt; the filing types follow it.
        Assert.Equal({"Filing Type", "10-K", "20-F"}, items(w.cmbFilingType))
        Assert.Equal({"Yahoo Ticker", "CIK Ticker"}, items(w.cmbTickerTypes))
        w.cmbTicker.Text = "ACME"
        w.cmbFilingType.SelectedItem = "10-K"
        ' OK builds a tree of link groups for the ticker. Each child node's Tag holds the address
        ' built from the ticker and the chosen filing type.
        w.btnOK.PerformClick()
        Assert.Equal({"SEC Filings", "Market Data"}, w.tvSupport.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal("http://www.sec.gov/cgi-bin/browse-edgar?action=getcompany&CIK=ACME&type=10-K", w.tvSupport.Nodes(0).Nodes(0).Tag)

        ' The advanced panel stores a ticker of another type for ACME. Only the SEC link switches
        ' to the CIK value; the Yahoo link keeps ACME.
        w.btnAdvanced.PerformClick()
        w.cmbTickerTypes.SelectedItem = "CIK Ticker"
        w.txtTicker.Text = "0001234567"
        w.btnOK1.PerformClick()
        w.btnTickerOK.PerformClick()
        Assert.Equal("http://www.sec.gov/cgi-bin/browse-edgar?action=getcompany&CIK=0001234567&type=10-K", w.tvSupport.Nodes(0).Nodes(0).Tag)
        Assert.Equal("http://finance.yahoo.com/q?s=ACME", w.tvSupport.Nodes(1).Nodes(0).Tag)

        w.cmbTicker.Text = "GLOBEX"
        w.cmbFilingType.SelectedItem = "20-F"
        w.btnOK.PerformClick()
        ' Reselecting ACME brings back its own 10-K after GLOBEX was given 20-F, so the filing
        ' type is kept for each ticker.
        w.cmbTicker.SelectedItem = "ACME"
        Assert.Equal("10-K", w.cmbFilingType.Text)
        ' A second window opens with the same ticker list as the first.
        w.btnNew.PerformClick()
        Assert.Equal({"ACME", "GLOBEX"}, items(myInfoWindows(1).cmbTicker))

        Dim saved As String = Path.Combine(Path.GetTempPath, "tickers" & Guid.NewGuid.ToString("N") & ".txt")
        Assert.True(answering(Sub() click(w.SaveListOfTickersToolStripMenuItem), fileName(saved, "Save")))
        ' Clearing myTickers makes the Open step prove that the list is read back from the file
        ' rather than kept in memory.
        myTickers = Nothing
        Assert.True(answering(Sub() click(w.OpenSavedListOfTickersToolStripMenuItem), fileName(saved, "Open")))
        ' The file is deleted before the assertions, so a failing assertion does not leave it
        ' behind.
        File.Delete(saved)
        Assert.Equal({"ACME", "GLOBEX"}, myTickers.Keys)
        Assert.Equal("0001234567", myTickers("ACME").getTicker("CIK Ticker"))
        Assert.Equal("20-F", myTickers("GLOBEX").filingType)

        w.cmbTicker.Text = "GLOBEX"
        ' Deleting GLOBEX in window w also removes it from the other window's combo once the
        ' delete is confirmed with Yes.
        Assert.True(answering(Sub() click(w.DeleteTickerToolStripMenuItem), press("Yes")))
        Assert.Equal({"ACME"}, items(myInfoWindows(1).cmbTicker))
        For Each win As frmSupportLinks In myInfoWindows
            win.Close()
        Next
    End Sub

    ''' <summary>The workspace as it starts, the dataset dialog cancelled; its IE proxy item.</summary>
    Private Shared Function startedWorkspaceProxyItem() As ToolStripMenuItem
        Dim v As New frmValuation
        ' Showing a new workspace opens the dataset dialog as a modal frmDataSelect; cancelling it
        ' leaves the workspace started with no dataset chosen.
        Assert.True(answering(Sub() v.Show(), Sub(f) click(CType(f, frmDataSelect).pbCancel)))
        Return v.UseIEProxyWhenDownloadingToolStripMenuItem
    End Function

    <Fact>
    Public Sub IEProxyOptionCarriesTheWorkspacesDownloadsAndIsAppliedAtTheNextStart()
        appStartupPath = tempFilePath
        ' The SEC index download, as the viewer starts it.
        Dim index As Func(Of Boolean) = Function() GetType(frmViewer).GetMethod("downLoadGARRERIAIndex", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New frmViewer, Nothing)
        Dim item As ToolStripMenuItem = startedWorkspaceProxyItem()
        ' Off connects directly, which reaches no stand-in here.
        Assert.Equal({False, False}, {item.Checked, index()})
        click(item)
        ' One click flips the check mark, stores the choice in MySettings.IEProxy, and routes the
        ' next download through the proxy, which then succeeds.
        Assert.Equal({True, True, True}, {item.Checked, MySettings.IEProxy, index()})

        MySettings = New clsSettings
        MySettings.read()
        ' A fresh clsSettings read back from storage, followed by a new workspace start, shows
        ' that the saved choice is applied: the item starts checked and the download works.
        item = startedWorkspaceProxyItem()
        Assert.Equal({True, True}, {item.Checked, index()})
        click(item)
        MySettings = New clsSettings
        MySettings.read()
        ' Turning the option off is saved the same way.
        Assert.Equal({False, False}, {item.Checked, MySettings.IEProxy})
    End Sub

    <Fact>
    Public Sub ProblemSpreadsheetsListTheServersFilesAndOpenOneInExcel()
        Dim v As New frmValuation
        ' addXLS fills the toolbar combo with a prompt followed by the server's spreadsheet names,
        ' and returns True when the list was read.
        Assert.True(addXLS(v.tsCMBXLS))
        Assert.Equal({"Select a spreadsheet", "RatioAnalysisProblems.xls", "DividendModelProblems.xls"}, v.tsCMBXLS.Items.Cast(Of Object).Select(Function(i) i.ToString))
        ' Selecting an item downloads that spreadsheet and opens it in myExcel.
        v.tsCMBXLS.SelectedIndex = 2
        Assert.Equal("Spreadsheet downloaded", v.lblStatus.Text)
        Assert.Equal("DividendModelProblems.xls", myExcel.Workbooks(1).Name)
        v.tsCMBXLS.Items.Add(New comboBoxItems With {.strItem = "Missing.xls", .strLabel = "Missing.xls"})
        ' A name the server does not have sets the error status and adds no workbook, so the count
        ' stays at 1.
        v.tsCMBXLS.SelectedIndex = 3
        Assert.Equal("Error in spreadsheet download", v.lblStatus.Text)
        Assert.Equal(1, myExcel.Workbooks.Count)
    End Sub
End Class
