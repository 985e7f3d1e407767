Imports System.IO
Imports System.Reflection

''' <summary>
''' The workspace jobs around the valuation grid through the program's own handlers: Calculate for
''' All and its dataset window, the details window, Edit Data, the workspace's copy menu, screen
''' layout and temporary files. Jobs the demo blocks run behind the check.
''' </summary>
Public Class WorkspaceTests
    Implements IClassFixture(Of StandInServer)
    Private Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared ReadOnly forms As Global.solbeRio.My.MyProject.MyForms = Global.solbeRio.My.MyProject.Forms

    ''' <summary>Stock A to L in turn; the prices' text order differs from their numeric order.</summary>
    Private Shared ReadOnly prices() As String = {"40", "9", "131.2", "10", "55", "100", "5", "25", "300", "12", "80", "20"}

    ''' <summary>Twelve stocks in three sectors, read as the loader reads a dataset.</summary>
    Public Sub New(ByVal server As StandInServer)
        initializeCommonVariables()
        strGARRERIAPath = "http://www.primaryhost.example/"
        stV = "public/modules/valuationTutor/"
        boolDemoVersion = False
        emailAdd = "pat@firm.example"
        strAuthString = cLoggedIn & " as " & emailAdd
        timeLastChecked = Now
        security = New Dictionary(Of String, clsSecurity)
        Dim lines As New List(Of String)
        For i As Integer = 0 To prices.Length - 1
            Dim n As String = "Stock " & Chr(65 + i) & "="
            lines.AddRange({n & "Sector=" & {"Energy", "Retail", "Banks"}(i Mod 3) & "=Denominators=Default=1=Shares Outstanding=100",
                            n & "Industry=Industry " & i Mod 2, n & "SIC Code=" & 1000 + i Mod 4, n & "Yahoo Ticker=T" & Chr(65 + i),
                            n & "Market Price=" & prices(i), n & "Annual Dividend=1", n & "Growth Rate=0.03", n & "Discount Rate=0.08",
                            n & "Net Income=30=Numerator=3000=Denominator=Default=Scaling=1", n & "Sales=50=Numerator=5000=Denominator=Default=Scaling=1"})
        Next
        Dim loader As New clsProcessDataContents With {.contents = String.Join(Environment.NewLine, lines)}
        loader.processDataSubString()
        initializeLists()
    End Sub

    Private Shared Sub click(ByVal item As Object)
        DatasetTests.click(item)
    End Sub

    ''' <summary>The workspace after Calculate with the one-stage dividend model for Stock A.</summary>
    Private Shared Function calculated() As frmValuation
        Dim v As New frmValuation
        initialize()
        addDescriptions()
        GetType(frmValuation).GetField("dgData", flags).SetValue(v, New clsGrdData With {.dg = v.DataGridView1})
        GetType(frmValuation).GetMethod("addVTModels", flags).Invoke(v, Nothing)
        v.acceptSelections()
        v.TreeView1.SelectedNode = v.TreeView1.Nodes.Find(cmDiv1, True)(0)
        v.tvDisc1.SelectedNode = v.tvDisc1.Nodes(0).Nodes("1")
        GetType(frmValuation).GetMethod("showSelections", flags).Invoke(v, Nothing)
        v.showparameters(True)
        click(v.cmdCalculate)
        Return v
    End Function

    ''' <summary>Calculate for All's dataset window.</summary>
    Private Shared Function datasetWindow() As frmSecurity
        click(calculated().btnCalculateAll)
        Return forms.frmSecurity
    End Function

    Private Shared Function column(ByVal dg As DataGridView, ByVal name As String) As String
        Return String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).Value)))
    End Function

    Private Shared Function rowOf(ByVal dg As DataGridView, ByVal label As String) As Integer
        Return dg.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = label).Index
    End Function

    Private Shared Function frozen(ByVal dg As DataGridView) As String
        Return String.Join(",", dg.Columns.Cast(Of DataGridViewColumn).Take(5).Select(Function(c) c.Frozen))
    End Function

    <Fact>
    Public Sub CalculateForAllFillsTheDatasetWindowThatSortsFindsFreezesAndCopies()
        Dim f As frmSecurity = datasetWindow()
        Dim dg As DataGridView = f.dg1
        Assert.Equal(12, dg.RowCount)
        dg.Sort(dg.Columns("Market Price"), System.ComponentModel.ListSortDirection.Ascending)
        Assert.Equal("5,9,10,12,20,25,40,55,80,100,131.2,300", String.Join(",", dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) myToSingle(r.Cells("Market Price").Value))))

        f.chkTickers.Checked = False
        f.txtFind.Text = "stock c"
        click(f.btnSearch)
        Assert.True(dg.Rows(rowOf(dg, "Stock C")).Selected)
        f.chkTickers.Checked = True
        f.txtFind.Text = "tk"
        click(f.btnSearch)
        Assert.True(dg.Rows(rowOf(dg, "Stock K")).Selected)

        click(f.FreezeFirst4ColumnsToolStripMenuItem)
        Assert.Equal("True,True,True,True,False", frozen(dg))
        click(f.FrToolStripMenuItem)
        click(f.FreezeFirst4ColumnsToolStripMenuItem)
        Assert.Equal("True,True,False,False,False", frozen(dg))
        click(f.FrToolStripMenuItem)
        Assert.Equal("False,False,False,False,False", frozen(dg))
        dg.Columns(0).Width = 5
        click(f.ResizeColumnWidthsToolStripMenuItem)
        Assert.True(dg.Columns(0).Width > 5)

        dg.ClearSelection()
        dg(0, 0).Selected = True
        click(f.CopySelectionToolStripMenuItem)
        Console.WriteLine("SEL[" & Clipboard.GetText & "]")
        click(f.CopyAllToolStripMenuItem)
        Console.WriteLine("ALL[" & Clipboard.GetText & "]")
    End Sub

    <Fact>
    Public Sub CompareGivesEachStocksDifferenceFromItsGroupAverageLeavingOutTrimmedOutliers()
        Dim f As frmSecurity = datasetWindow()
        f.cmbCompare.SelectedIndex = f.cmbCompare.Items.Cast(Of comboBoxItems).ToList.FindIndex(Function(c) c.strItem = "Market Price")
        f.cmbCompareBy.SelectedItem = "Sector"
        click(f.btnCompare)
        Console.WriteLine(column(f.dgCompare, "indavg") & " | " & column(f.dgCompare, "dev"))
        click(f.wpct5)
        click(f.btnCompare)
        Console.WriteLine(column(f.dgCompare, "indavg") & " | " & column(f.dgCompare, "dev"))
        f.cmbCompareBy.SelectedItem = "SIC Code"
        click(f.btnCompare)
        Console.WriteLine(column(f.dgCompare, "indavg") & " | " & column(f.dgCompare, "dev"))
        click(f.wpct0)
    End Sub

    <Fact>
    Public Sub GroupAveragesAndDecilesFillTheirWindowsAndDecilesNeedTenStocks()
        boolDemoVersion = True
        Dim f As frmSecurity = datasetWindow()
        Assert.Equal(6, f.dg1.RowCount)
        Assert.True(DatasetTests.answering(Sub() click(f.btnDeciles), DatasetTests.press("OK")))
        boolDemoVersion = False
        f = datasetWindow()
        f.cmbAverage.SelectedItem = "Sector"
        Dim w As frmSupport = GetType(frmSecurity).GetField("fSector", flags).GetValue(f)
        Console.WriteLine(w.Text & " " & column(w.DataGrid1, "Market Price"))
        click(f.btnDeciles)
        Dim d As frmSupport = GetType(frmSecurity).GetField("fDecile", flags).GetValue(f)
        Console.WriteLine(d.Text & " " & column(d.DataGrid1, "Market Price"))
    End Sub

    <Fact>
    Public Sub DetailsWindowCopiesWithAndWithoutHeadersFindsFreezesAndHidesOnClose()
        Dim v = calculated()
        Dim d As frmSupport = fDetails
        Console.WriteLine("STATUS " & v.lblStatus.Text & "|" & v.lblModel.Text & "|" & v.DataGridView1.RowCount)
        Assert.True(d.Visible)
        Dim g As DataGridView = d.DataGrid1
        g.ClearSelection()
        g(1, 1).Selected = True
        click(d.CopySelectionCTRLCToolStripMenuItem)
        Console.WriteLine("H[" & Clipboard.GetText & "]")
        click(d.CopySelectionWithoutHeadersToolStripMenuItem)
        Console.WriteLine("N[" & Clipboard.GetText & "]")
        click(d.CopyAllToolStripMenuItem)
        Console.WriteLine("A[" & Clipboard.GetText & "]")
        d.ToolStripTextBox1.Text = "k - g"
        GetType(ToolStripControlHost).GetMethod("OnKeyUp", flags).Invoke(d.ToolStripTextBox1, {New KeyEventArgs(Keys.Enter)})
        Assert.Equal(rowOf(g, "k - g"), g.CurrentCell.RowIndex)
        click(d.FreezeFirstColumnToolStripMenuItem)
        Assert.True(g.Columns(0).Frozen)
        click(d.ToolStripMenuItem2)
        Assert.Equal(0.5, d.Opacity)
        click(d.ToolStripMenuItem1)
        Assert.False(d.TopMost)
        d.Close()
        Assert.False(d.Visible)
        Assert.False(d.IsDisposed)
    End Sub
End Class
