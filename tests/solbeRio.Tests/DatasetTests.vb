Imports System.Reflection

''' <summary>
''' The dataset jobs (subset, find, research links, problem spreadsheets) through the forms' own
''' handlers, on a dataset read by the program's loader. Links, SIC descriptions and spreadsheets
''' come from the stand-in server, as in the program.
''' </summary>
Public Class DatasetTests
    Private Shared ReadOnly forms As Global.solbeRio.My.MyProject.MyForms = Global.solbeRio.My.MyProject.Forms

    Private Shared Sub click(ByVal item As ToolStripItem)
        GetType(ToolStripItem).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs show while a timer answers the first message box with the button named.</summary>
    Friend Shared Sub answering(ByVal button As String, ByVal show As Action)
        Using tm As New Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                        Dim b As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(c) c.Text.Replace("&", "") = button)
                                        If f.Modal AndAlso b IsNot Nothing Then tm.Stop() : b.PerformClick() : Exit Sub
                                    Next
                                End Sub
            tm.Start()
            show()
        End Using
    End Sub

    ''' <summary>Three stocks read as the loader reads a dataset; Alpha's sector line lists its own denominators.</summary>
    Friend Shared Sub loadDataset()
        strGARRERIAPath = "http://www.primaryhost.example/"
        stV = "public/modules/valuationTutor/"
        setTickerRules()
        security = New Dictionary(Of String, clsSecurity)
        Dim loader As New clsProcessDataContents With {.contents = String.Join(Environment.NewLine, {
            "Alpha Corp=Sector=Technology=Denominators=Shares Outstanding=100", "Alpha Corp=Industry=Software", "Alpha Corp=SIC Code=7372",
            "Alpha Corp=Yahoo Ticker=ALP", "Alpha Corp=Subset=Index A", "Alpha Corp=Market Price=20",
            "Beta Inc=Sector=Technology", "Beta Inc=Industry=Semiconductors", "Beta Inc=SIC Code=3674",
            "Beta Inc=Yahoo Ticker=BET", "Beta Inc=Subset=Index A", "Beta Inc=Subset=Index B", "Beta Inc=Market Price=30",
            "Alpine Foods=Sector=Consumer", "Alpine Foods=Industry=Grocery Stores", "Alpine Foods=SIC Code=5411",
            "Alpine Foods=Yahoo Ticker=ALF", "Alpine Foods=Subset=Index B", "Alpine Foods=Market Price=40"})}
        loader.processDataSubString()
        initializeLists()
    End Sub

    Private Shared Function shown(ByVal dg As DataGridView, ByVal column As String) As String
        Return String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(column).Value)))
    End Function

    <Fact>
    Public Sub SubsetByGroupsAndTickersLeavesOnlyTheSubsetInTheWorkspace()
        loadDataset()
        Assert.True(security("Alpha Corp").getDenominatorList.ContainsKey("Default"))
        Dim f As frmSubset = forms.frmSubset
        f.Show()
        f.setView()
        Assert.Equal("Alpha Corp,Beta Inc,Alpine Foods", shown(f.dg, "Stock Name"))
        Assert.Equal("ALP,BET,ALF", shown(f.dg, "Ticker"))

        f.cmbSubset.SelectedItem = "View By Sector"
        f.cmbSIC.SelectedItem = "Technology"
        Assert.Equal("Alpha Corp,Beta Inc", shown(f.dg, "Stock Name"))
        f.cmbSelector.SelectedItem = "Select Only the Stocks Being Viewed, Unselect All Others"
        Assert.Equal("True,True,False", String.Join(",", security.Values.Select(Function(s) s.stockSelected)))
        f.cmbSubset.SelectedItem = "View By SIC Code"
        f.cmbSIC.SelectedItem = "5411"
        Assert.Equal("Grocery Stores", f.ToolTip1.GetToolTip(f.cmbSIC))
        f.cmbSubset.SelectedItem = "View by Index"
        f.cmbSIC.SelectedItem = "Index B"
        Assert.Equal("Beta Inc,Alpine Foods", shown(f.dg, "Stock Name"))
        f.cmbSubset.SelectedItem = "View By Industry"
        Assert.Equal({"Grocery Stores", "Semiconductors", "Software"}, f.cmbSIC.Items.Cast(Of String).ToArray)

        f.txtTickers.Text = "alp, ZZZ"
        f.btnAcceptTickers.PerformClick()
        Assert.Equal("Ticker: ZZZ was not found", f.lblView.Text)
        f.txtTickers.Text = "alp," & Environment.NewLine & "ALF"
        f.btnAcceptTickers.PerformClick()
        Assert.False(f.Visible)
        Assert.Equal({"Alpha Corp", "Alpine Foods"}, forms.frmValuation.cmbSecurity.Items.Cast(Of String).ToArray)

        click(f.SICCodesToolStripMenuItem)
        Dim list As frmSupport = Application.OpenForms.OfType(Of frmSupport).First(Function(w) w.Text = "SIC Code Descriptions")
        Assert.Equal(SICDescriptions.Count, list.DataGrid1.Rows.Count)
        Assert.Contains(list.DataGrid1.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells(0).Value) = "7372" AndAlso CStr(r.Cells(1).Value) = "Prepackaged Software")
        list.Close()
    End Sub
End Class
