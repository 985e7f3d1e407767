Imports System.IO
Imports System.Net
Imports System.Reflection

''' <summary>
''' Starts the stand-in server of stubs/server when nothing listens on 127.0.0.1:18080, and stops
''' it again, waiting until it has ended so the next class's fixture doesn't find it still there.
''' Without http_proxy in the environment, it is set for this process and the default proxy is
''' pointed at the server, as http_proxy points the program's.
''' </summary>
Public Class StandInServer
    Implements IDisposable
    ''' <summary>
    ''' The server process this fixture launched; it stays Nothing when the start script printed an
    ''' empty first line or none at all, because in Visual Basic Nothing &lt;&gt; "" is False. In
    ''' that case Dispose leaves the running server alone.
    ''' </summary>
    Private ReadOnly started As Process

    Public Sub New()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries one parent at a time until it reaches a folder that
        ' holds stubs/server. TrimEnd is needed because BaseDirectory ends with a separator, and
        ' GetDirectoryName of "a/b/" returns "a/b" rather than "a".
        Do Until Directory.Exists(Path.Combine(dir, "stubs", "server"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c, "\"c))
        Loop
        ' Runs the start script through bash, with its path quoted so that spaces survive.
        ' Standard output is redirected so that its first line can be read as a process id.
        Dim start As New ProcessStartInfo("bash", """" & Path.Combine(dir, "stubs", "server", "start") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(start)
            Dim id As String = p.StandardOutput.ReadLine
            p.WaitForExit()
            ' A non-zero exit fails the fixture's constructor, and with it every test in the
            ' class.
            Assert.Equal(0, p.ExitCode)
            ' A non-empty first line must be numeric, since CInt throws on anything else.
            If id <> "" Then started = Process.GetProcessById(CInt(id))
        End Using
        ' An http_proxy already in the environment is left as it is, and so is the default proxy.
        If Environment.GetEnvironmentVariable("http_proxy") Is Nothing Then
            ' The variable is set for this process and anything it starts. DefaultWebProxy sends
            ' this process's WebClient downloads, serverText's among them, to the same address.
            Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:18080")
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:18080")
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops only a server that this fixture started.
        If started Is Nothing Then Exit Sub
        started.Kill()
        ' Waiting for the exit frees port 18080 before the next class's fixture checks it.
        started.WaitForExit()
    End Sub
End Class

''' <summary>
''' The data jobs through the forms' own download and parse code against the stand-in server:
''' sign-in, the dataset dialog and its cache, saved datasets, the SEC viewer, historical data;
''' then the parse rules they rest on. Modal dialogs are answered by a timer inside their loop.
''' </summary>
Public Class DataTests
    Implements IClassFixture(Of StandInServer)
    ''' <summary>
    ''' Private and Friend instance members, for the reflection in run and the GetField call in the
    ''' historical test.
    ''' </summary>
    Private Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Sub New(ByVal server As StandInServer)
        ' xUnit builds a new instance for each test, so reset() runs before every test, while the
        ' server fixture is shared by the whole class.
        reset()
    End Sub

    ''' <summary>Behind the demo check, as a signed-in user, with the session check just made.</summary>
    Private Shared Sub signedIn()
        ' Sets the globals that the demo and sign-in checks read.
        boolDemoVersion = False
        emailAdd = "pat@firm.example"
        strAuthString = cLoggedIn & " as " & emailAdd
        ' A check time of now means the periodic session check is not yet due; the session test
        ' moves it back by minutesCheck to make it due.
        timeLastChecked = Now
    End Sub

    Private Shared Function run(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' Invokes a non-public instance method by name. A missing or public name gives Nothing
        ' from GetMethod and then a NullReferenceException, and an exception inside the method
        ' arrives wrapped in a TargetInvocationException.
        Return target.GetType.GetMethod(name, flags).Invoke(target, args)
    End Function

    ''' <summary>Runs act; answers(i) gets the i-th dialog that shows meanwhile.</summary>
    Private Shared Sub answering(ByVal act As Action, ByVal ParamArray answers() As Action(Of Form))
        ' Forms already visible before act are never treated as its dialogs.
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible))
        Dim k As Integer = 0
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing inside a modal dialog's
        ' message loop while act is blocked in ShowDialog.
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   ' Each tick answers at most one new visible form, and forms
                                   ' that appear after every answer is used are ignored.
                                   Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso Not seen.Contains(x))
                                   If f Is Nothing OrElse k >= answers.Length Then Exit Sub
                                   ' The form is marked as seen before its answer runs, so a later
                                   ' tick never answers it twice while it closes.
                                   seen.Add(f)
                                   k += 1
                                   answers(k - 1)(f)
                               End Sub
            t.Start()
            act()
        End Using
        ' Every answer must have been used. For example, press("Yes") followed by a
        ' selection-dialog click needs k = 2, so act returning before the second dialog appeared
        ' fails here.
        Assert.Equal(answers.Length, k)
    End Sub

    Private Shared Sub pumpUntil(ByVal done As Func(Of Boolean))
        ' Pumps messages every 20 ms for at most 20 seconds, so that work finishing on the UI
        ' thread can run. The final assert fails the test on timeout instead of letting it hang.
        Dim until As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(done())
    End Sub

    Private Shared Function serverText(ByVal rel As String) As String
        ' The server file at the program's current base path, fetched through the default proxy,
        ' for comparison with the program's cached copy.
        Return New WebClient().DownloadString(strGARRERIAPath & stV & rel)
    End Function

    <Fact>
    Public Sub SignInShowsTheServiceRefusalsAndChecksNewPasswordsFirst()
        Using f As New frmAuthenticate
            f.txtEmail.Text = "pat@firm.example"
            f.txtPwd.Text = "secret"
            ' The server refuses every sign-in, so the form shows its refusal text and the program
            ' stays in demo mode.
            click(f.btnLogin)
            Assert.Equal("Sign-in refused: no account is registered for pat@firm.example", f.lblStatus.Text)
            Assert.Equal("Demo version", strAuthString)
            Assert.True(boolDemoVersion)

            f.txtEmailForgot.Text = "pat@firm.example"
            click(f.btnForgot)
            Assert.Equal("No account is registered for pat@firm.example", f.lblStatus.Text)

            f.txtEmailCP.Text = "pat@firm.example"
            f.txtPwdCP.Text = "secret"
            f.txtNew1.Text = "new1"
            f.txtNew2.Text = "new2"
            ' The mismatch is caught with the form's own message; only after the two boxes match
            ' does the service's refusal appear.
            click(f.btnChangePwd)
            Assert.Equal("Please type the same new password in both boxes", f.lblStatus.Text)
            f.txtNew2.Text = "new1"
            click(f.btnChangePwd)
            Assert.Equal("Password not changed: no account is registered for pat@firm.example", f.lblStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheSessionCheckSignsOutWhenTheServiceSaysSo()
        signedIn()
        ' Backdating by exactly minutesCheck makes the check due. The server answers "false" to
        ' loginStatus, which signs the user out.
        timeLastChecked = Now.AddMinutes(-minutesCheck)
        Using owner As New Form
            owner.Show()
            ' The first dialog is answered with Run Demo and the next with OK; owner must be
            ' enabled again once both have closed.
            answering(Sub() checkLoginStatus(owner), press("Run Demo"), press("OK"))
            Assert.True(owner.Enabled)
        End Using
        Assert.True(boolDemoVersion)
        Assert.Equal("Demo version", strAuthString)
    End Sub

    <Fact>
    Public Sub DatasetDialogDownloadsBothDatasetsReusesTheCacheAndCancels()
        Using fv As New frmValuation
            Dim menu As Action = Sub() run(fv, "downloadDataMenu")
            ' The first pick loads the study-guide dataset; pumping then waits for its securities
            ' and for the cached copy under tempFilePath\vt, which must equal the server's file.
            answering(menu, Sub(f) CType(f, frmDataSelect).btnStudyGuide.PerformClick())
            pumpUntil(Function() security IsNot Nothing AndAlso security.ContainsKey("Fourth Coffee"))
            Assert.Equal(4, fv.cmbSecurity.Items.Count)
            Dim cached As String = tempFilePath & "vt\studyguidesmall.txtvt"
            pumpUntil(Function() File.Exists(cached))
            Assert.Equal(serverText("studyguidesmall.txtvt"), File.ReadAllText(cached))

            ' With a dataset loaded, a dialog needing Yes shows before the selection dialog.
            answering(menu, press("Yes"), Sub(f) CType(f, frmDataSelect).btnCurrentGARRERIAData.PerformClick())
            pumpUntil(Function() security.ContainsKey("Northwind Beverages"))
            Assert.Equal({"Adatum Grocers", "Fabrikam Semiconductors", "Litware Power", "Northwind Beverages", "Tailspin Airways", "Woodgrove Bank"}, fv.cmbSecurity.Items.Cast(Of String).ToArray)
            Dim nw As clsSecurity = security("Northwind Beverages")
            Assert.Equal("NWBV", nw.stockTicker)
            Assert.Equal("1000101", nw.getTicker("CIK Ticker"))
            Assert.Equal({"Consumer Staples", "Beverages", "2080"}, {nw.stockSector, nw.stockIndustry, nw.stockSIC})
            Assert.Equal("Tutor 50,Dividend Payers", nw.stockIndexes)
            ' Both sides are formatted with serverCultureInfo, so the machine's culture can't
            ' change the text.
            Assert.Equal(New Date(2025, 12, 31).ToString("d", serverCultureInfo), nw.getPeriodDate)
            Assert.Equal({412.0F, 9840.0F}, {nw.getDenominatorValue("Shares Outstanding"), nw.getRawValue("Sales")})
            ' Sales per share is the raw Sales divided by Shares Outstanding: 9840 / 412 = 23.883,
            ' compared to 2 decimals.
            Assert.Equal(9840 / 412, nw.getValue("Sales"), 2)

            ' Again: the copy cached today has the server's size, so it is read, not written.
            Dim stamp As Date = Now.Date.AddHours(Now.Hour)
            pumpUntil(Function() File.Exists(tempFilePath & "vt\stocks.txtvt"))
            ' The stamp is the current hour with zero minutes. Finding it unchanged afterwards
            ' shows the cache was not rewritten, while NotSame shows the dictionary was rebuilt
            ' from it.
            File.SetLastWriteTime(tempFilePath & "vt\stocks.txtvt", stamp)
            Dim before As Dictionary(Of String, clsSecurity) = security
            answering(menu, press("Yes"), Sub(f) CType(f, frmDataSelect).btnCurrentGARRERIAData.PerformClick())
            Assert.NotSame(before, security)
            Assert.Equal(6, security.Count)
            Assert.Equal(stamp, File.GetLastWriteTime(tempFilePath & "vt\stocks.txtvt"))

            before = security
            answering(menu, press("Yes"), Sub(f) click(CType(f, frmDataSelect).pbCancel))
            ' Cancelling the selection dialog leaves the loaded dictionary in place.
            Assert.Same(before, security)
        End Using
    End Sub

    <Fact>
    Public Sub SavedDatasetsReadBackTheSameAllOrSelectedOnly()
        Using fv As New frmValuation
            answering(Sub() run(fv, "downloadDataMenu"), Sub(f) CType(f, frmDataSelect).btnCurrentGARRERIAData.PerformClick())
            pumpUntil(Function() security IsNot Nothing AndAlso security.Count = 6)
            click(fv.ToolStripMenuItemSaveFile)
            ' The user is still in demo mode here, so saving is refused.
            Assert.Equal("You cannot save in the demo or evaluation versions", fv.lblStatus.Text)

            signedIn()
            ' An unselected stock is left out by the selected-only save on ToolStripMenuItem7.
            security("Woodgrove Bank").stockSelected = "False"
            ' Each stock's saved text, as the save writes it.
            Dim saved As Func(Of Dictionary(Of String, String)) = Function() security.ToDictionary(Function(p) p.Key, Function(p) p.Value.saveToFile(False))
            ' Taken before any save, so each reopen can be compared with the stocks as they were
            ' loaded.
            Dim original As Dictionary(Of String, String) = saved()
            Dim all As String = tempFilePath & "all.txtvt", selected As String = tempFilePath & "selected.txtvt"
            answering(Sub() click(fv.ToolStripMenuItemSaveFile), fileName(all, "Save"))
            answering(Sub() click(fv.ToolStripMenuItem7), fileName(selected, "Save"))
            ' Saved files hold compressed text, so Decompress must give back something non-empty.
            Assert.NotEqual("", Decompress(File.ReadAllText(all)))

            answering(Sub() click(fv.ToolStripMenuOpenFile), fileName(all, "Open"))
            Assert.Equal(original, saved())
            answering(Sub() click(fv.ToolStripMenuOpenFile), fileName(selected, "Open"))
            ' Reopening the selected-only file leaves exactly the other five keys.
            Assert.Equal(original.Keys.Where(Function(k) k <> "Woodgrove Bank").OrderBy(Function(k) k), security.Keys.OrderBy(Function(k) k))

            ' Over 1,000,000 characters, which the loader reads in pieces.
            Dim one As String = security("Northwind Beverages").saveToFile(False)
            ' Each copy renames the stock to "Northwind " plus nine digits, which is as long as
            ' the name it replaces, so every copy keeps its length and its key is unique. With one
            ' copy of 2,000 characters that makes 510 copies and 1,020,000 characters.
            Dim loader As New clsProcessDataContents With {.contents = String.Concat(Enumerable.Range(1, 1000000 \ one.Length + 10).Select(Function(i) one.Replace("Northwind Beverages", "Northwind " & i.ToString("D9"))))}
            ' Emptied so that only the loaded copies are saved and compared.
            security = New Dictionary(Of String, clsSecurity)
            loader.processDataSubString()
            original = saved()
            Dim large As String = tempFilePath & "large.txtvt"
            answering(Sub() click(fv.ToolStripMenuItemSaveFile), fileName(large, "Save"))
            Assert.True(Decompress(File.ReadAllText(large)).Length > 1000000)
            answering(Sub() click(fv.ToolStripMenuOpenFile), fileName(large, "Open"))
            ' The large file round-trips to the same saved text for every copy.
            Assert.Equal(original, saved())
        End Using
    End Sub

    <Fact>
    Public Sub SecViewerShowsFilingsFindsCompaniesCollectsRowsAndSwitchesServer()
        signedIn()
        Dim v As New frmViewer
        Try
            v.Show()
            Assert.Equal("Fabrikam Semiconductors (FBKS)", v.cmbName1.Text)
            Assert.Equal({"Consolidated Balance Sheets (USD millions)", "Consolidated Statements of Income (USD millions, except per share)", "Consolidated Statements of Cash Flows (USD millions)"},
                         v.cmbForm1.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
            ' The DataGridView indexer takes the column first, then the row: row 6 holds the label
            ' and two period values.
            Assert.Equal({"Total assets", "22,400", "21,280"}, {v.dg(0, 6).Value, v.dg(1, 6).Value, v.dg(2, 6).Value})
            v.cmbForm1.SelectedIndex = 1
            Assert.Equal("Net sales", v.dg(0, 2).Value)

            v.chkTickers.Checked = False
            ' With tickers unchecked the search matches names; "TAIL" finding a name spelled with
            ' "Tail" shows the match ignores case.
            v.txtFind.Text = "TAIL"
            v.btnSearch.PerformClick()
            Assert.Equal("Tailspin Airways (TSPA)", v.cmbName1.Text)
            v.chkTickers.Checked = True
            ' "nw" appears in no name, only in the ticker NWBV, so this match comes from the
            ' ticker search, again ignoring case.
            v.txtFind.Text = "nw"
            v.btnSearch.PerformClick()
            Assert.Equal("Northwind Beverages (NWBV)", v.cmbName1.Text)
            ' Filings are listed as day, month name, year and form, the 10-K first.
            Assert.Equal({"24 February 2026 10-K", "05 November 2025 10-Q"}, v.cmbDate1.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
            v.cmbDate1.SelectedIndex = 1
            Assert.Equal("Sep. 30, 2025", v.dg(1, 1).Value)

            v.dg.ClearSelection()
            ' Two cells in different rows give two collector rows; their order is not fixed, hence
            ' the OrderBy below.
            v.dg(1, 2).Selected = True
            v.dg(2, 3).Selected = True
            click(v.TransferToCollectorToolStripMenuItem)
            Dim collected As Func(Of String()) = Function() v.dgCollect.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray
            Dim first() As String = collected()
            Assert.Equal({"Cash and cash equivalents", "Receivables"}, first.OrderBy(Function(x) x))
            Dim receivables As DataGridViewRow = v.dgCollect.Rows(Array.IndexOf(first, "Receivables"))
            ' Collector columns are company, filing, label, the two period values and a last empty
            ' cell.
            Assert.Equal({"Northwind Beverages (NWBV)", "05 November 2025 10-Q", "Receivables", "1,240", "1,178", Nothing}, receivables.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
            v.dgCollect.CurrentCell = v.dgCollect(0, 0)
            ' Row 0 moves down and the current cell moves with it, so the delete below removes
            ' first(0) from row 1 and leaves first(1).
            v.btnColRowDown.PerformClick()
            Assert.Equal(first.Reverse, collected())
            v.btnColDelRow.PerformClick()
            Assert.Equal({first(1)}, collected())
            v.btnColCopy.PerformClick()
            Assert.Contains(first(1), Clipboard.GetText)

            ' This menu item toggles: the first click switches to the alternate host and the
            ' second switches back. The server maps alternate-host paths under public/modules/, so
            ' the same files answer.
            click(v.UseAlternateServerToolStripMenuItem)
            Assert.Equal("http://www.alternatehost.example/valuationTutor/", strGARRERIAPath & stV)
            ' Deleting the cached index makes the refresh download it again from the alternate
            ' host.
            File.Delete(tempFilePath & "vt\garreriaSECIndex.txtvt")
            click(v.RefreshGARRERIAIndexToolStripMenuItem)
            Assert.Equal(4, v.cmbName1.Items.Count)
            click(v.UseAlternateServerToolStripMenuItem)
            Assert.Equal("http://www.primaryhost.example/public/modules/valuationTutor/", strGARRERIAPath & stV)
        Finally
            ' Disposing in Finally closes the shown form even when an assert fails.
            v.Dispose()
        End Try
    End Sub

    ''' <summary>The historical data window after Plot of the AAA corporate bond yields.</summary>
    Friend Shared Function plottedAAAYield() As frmUSHistory
        Dim h As New frmUSHistory
        h.Show()
        ' The data type is found by its strItem text rather than by position.
        h.cmbDataType.SelectedItem = h.cmbDataType.Items.Cast(Of comboBoxItems).First(Function(c) c.strItem = "Historical Corporate Bond Yields")
        h.cmbDataItems.SelectedItem = "AAA Yield"
        h.cmdPlotData.PerformClick()
        Return h
    End Function

    <Fact>
    Public Sub HistoricalDataPlotsSeriesStatisticsPcaAndPastedSeries()
        signedIn()
        Dim h As frmUSHistory = plottedAAAYield()
        Try
            Assert.Equal("Historical Corporate Bond Yields : AAA Yield", h.lblStatus.Text)
            ' Monthly rows from 1/31/2000 to 6/30/2026: 26 years give 312 months, plus six in
            ' 2026, making 318.
            Assert.Equal(318, h.dg1.Rows.Count)
            ' Column 0 holds the date and column 1 the value, which is formatted with FormatNumber
            ' to two places as the grid shows it.
            Assert.Equal({"1/31/2000", FormatNumber(8.3, 2)}, {h.dg1(0, 0).Value, h.dg1(1, 0).Value})
            Assert.Equal("6/30/2026", h.dg1(0, 317).Value)

            h.cmbDataItems.SelectedItem = "All"
            h.cmdPlotData.PerformClick()
            Assert.Equal({"AAA Yield", "BAA Yield"}, {h.dg1.Columns(1).HeaderText, h.dg1.Columns(2).HeaderText})
            ' With All, the last row also carries a value for the second series.
            Assert.NotNull(h.dg1(2, 317).Value)

            h.cmbStart.SelectedIndex = 12
            h.cmbEnd.SelectedIndex = 71
            h.cmdStatistics.PerformClick()
            ' Statistics give one row per series, with the series name in column 0.
            Assert.Equal({"AAA Yield", "BAA Yield"}, {h.dg1(0, 0).Value, h.dg1(0, 1).Value})
            Assert.Equal("Average", h.dg1.Columns(1).HeaderText)
            ' Changes from the first date: 8.30, 8.44, 8.24, 8.12 and 8.32 change by 0.14, -0.20,
            ' -0.12 and 0.20, a mean of 0.005 and a volatility of 0.1688.
            h.rdChanges.Checked = True
            h.cmbStart.SelectedIndex = 0
            h.cmbEnd.SelectedIndex = 4
            h.cmdStatistics.PerformClick()
            ' The worked changes give a mean of 0.02 / 4 = 0.005.
            Assert.Equal(0.005, CDbl(h.dg1(1, 0).Value), 4)
            ' 0.1688 is the square root of 0.1139 / 4, the spread about the mean divided by the
            ' count; dividing by 3 would give 0.195 and fail.
            Assert.Equal(0.1688, CDbl(h.dg1(2, 0).Value), 3)
            h.btnPCA.PerformClick()
            Assert.Equal("PCA_Historical Corporate Bond Yields", h.dg1.Tag)
            ' A later series shorter than the first is drawn as far as it goes.
            Dim baa As itemData = CType(GetType(frmUSHistory).GetField("CorpYieldNames", flags).GetValue(h), clsGARRERIAHashList).item("BAA Yield")
            ' Keeps only indices 0 to 100 of the BAA series.
            ReDim Preserve baa.values(100), baa.strDates(100)
            h.cmbDataItems.SelectedItem = "AAA Yield"
            h.cmdPlotData.PerformClick()
            h.cmbDataItems.SelectedItem = "All"
            h.cmbEnd.SelectedIndex = h.cmbEnd.Items.Count - 1
            h.cmdPlotData.PerformClick()
            ' The plot of All still runs to the last date of the longer series.
            Assert.Equal({"Historical Corporate Bond Yields : All", "6/30/2026"}, {h.lblStatus.Text, h.txtXRight.Text})

            ' Tab-separated, with a header row and dates newest first.
            Clipboard.SetText("Date" & vbTab & "Mine" & vbTab & "Theirs" & Environment.NewLine &
                              "3/31/2020" & vbTab & "3" & vbTab & "30" & Environment.NewLine &
                              "2/29/2020" & vbTab & "2" & vbTab & "20" & Environment.NewLine &
                              "1/31/2020" & vbTab & "1" & vbTab & "10" & Environment.NewLine)
            click(h.tsMenuPasteData)
            Assert.Equal("My Data Series", h.cmbDataType.Text)
            h.cmbDataItems.SelectedItem = "Mine"
            h.cmdPlotData.PerformClick()
            ' After pasting, the plot starts at the oldest date, so the rows appear in date order,
            ' not in pasted order.
            Assert.Equal({"1/31/2020", FormatNumber(1, 2)}, {h.dg1(0, 0).Value, h.dg1(1, 0).Value})
        Finally
            h.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DatasetLinesThatTheLoaderSkipsOrKeeps()
        ' A single ticker rule, so only "Yahoo Ticker" values fill link markers.
        tickerRules = New List(Of String) From {"Yahoo Ticker"}
        security = New Dictionary(Of String, clsSecurity)
        Dim p As New clsProcessDataContents
        ' The first four lines, with an odd name, an empty name or no value, add no security, and
        ' neither do the B lines with an unknown field or a header without a link.
        p.contents = String.Join(Environment.NewLine, {
            "(Sample)=Sales=1", "0Z=Sales=1", "=Sales=1", "A=Sales",
            "B=Sector=Tech", "B=Favourite Colour=3", "B=Header=Links=Display=Home",
            "C=Sector=Retail=Denominators=Shares=10=Period Ending=43830=SEC Filing Date=43880",
            "C=Sales=5=Numerator=50=Denominator=Shares=Scaling=Millions",
            "C=Volatility=0.3", "C=Yahoo Ticker=CCC",
            "C=LinkHeader=Research=Display=Quote=Link=http://quotes.example/q?s=ftsftsfts&t=1"})
        p.processDataSubString()

        Assert.Equal({"B", "C"}, security.Keys.ToArray)
        Dim b As clsSecurity = security("B"), c As clsSecurity = security("C")
        ' An unknown field name is not stored.
        Assert.DoesNotContain("Favourite Colour", b.getFieldList.Cast(Of String))
        Assert.Equal("Default", b.getDenominatorNames)
        ' Every security has a Default denominator; C's Denominators entry adds Shares before it.
        Assert.Equal("Shares,Default", c.getDenominatorNames)
        Assert.Equal(New Date(2019, 12, 31).ToString("d", serverCultureInfo), c.getPeriodDate)
        ' C's Sales is 5 as given, its raw numerator 50 and its default denominator 10, consistent
        ' with 50 / 10 = 5.
        Assert.Equal({5.0F, 50.0F, 10.0F}, {c.getValue("Sales"), c.getRawValue("Sales"), c.getDefDenomValue("Sales")})
        ' The Volatility line is stored under the field name Equity Volatility.
        Assert.Equal(0.3F, c.getValue("Equity Volatility"))
        Using tv As New TreeView
            b.setLinks(tv)
            Assert.Empty(tv.Nodes)
            c.setLinks(tv)
            ' The ftsftsfts marker in C's link is replaced by its Yahoo Ticker value, CCC.
            Assert.Equal("http://quotes.example/q?s=CCC&t=1", tv.Nodes(0).Nodes(0).Tag)
        End Using
    End Sub

    <Fact>
    Public Sub SecIndexSkipsShortLinesAndGroupsFilingsByCompany()
        ' The cached index is compressed text of =-separated lines; the line with three fields and
        ' the empty line are skipped.
        File.WriteAllText(tempFilePath & "vt\garreriaSECIndex.txtvt", Compress(String.Join(Environment.NewLine, {
            "Zeta Co=2000002=10-K=\2025\QTR1\10K\0002000002-25-000001-index-headers_20250214.xls=ZT=0002000002-25-000001",
            "Short Co=2000003=10-K", "",
            "Alpha Co=2000001=10-Q=\2025\QTR2\10Q\0002000001-25-000002-index-headers_20250506.xls=AL=0002000001-25-000002",
            "Alpha Co=2000001=10-K=\2025\QTR1\10K\0002000001-25-000001-index-headers-20250220.xls=AL=0002000001-25-000001"})))
        Using v As New frmViewer
            run(v, "processIndexFile", "")
            ' Companies are sorted by name after the "Select Company.." entry, and the short
            ' line's company is absent.
            Assert.Equal({"Select Company..", "Alpha Co (AL)", "Zeta Co (ZT)"}, v.cmbName1.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
            ' Alpha Co is the one shown. Its 10-K path has a hyphen before the date and gets no
            ' date, while the 10-Q path has an underscore and gets "06 May 2025".
            Assert.Equal({" 10-K", "06 May 2025 10-Q"}, v.cmbDate1.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray)
            ' The local name is the file name without its folder and without its leading "000".
            Assert.Equal("2000001-25-000002-index-headers_20250506.xls", CType(v.cmbDate1.Items(1), clsSECDateFile).localFileName)
        End Using
    End Sub

    <Fact>
    Public Sub AFilingWithoutSheetsOrNotCompressedShowsNoStatement()
        Dim filing As New clsSECDateFile With {.fileName = "\2025\QTR1\10K\0002000001-25-000001-index-headers_20250220.xls", .localFileName = "2000001-25-000001-index-headers_20250220.xls"}
        ' The book reads the filing from this cache path, which the test writes directly.
        Dim local As String = tempFilePath & "vt\2000001-25-000001-index-headers_20250220.txtvt"
        Using lbl As New Label, cmb As New ComboBox
            File.WriteAllText(local, Compress("Sheet1"))
            Dim book As New clsSECBook
            Assert.True(book.downloadTxtvt(lbl, filing))
            book.fillCombo(cmb)
            ' A compressed file with no sheet data loads, but fills no statements.
            Assert.Empty(cmb.Items)

            File.WriteAllText(local, "not a filing")
            book.downloadTxtvt(lbl, filing)
            ' Text that doesn't decompress is reported on the label rather than thrown.
            Assert.StartsWith("Unable to process the filing", lbl.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RateSeriesAreReadFromTheStartDateToTheFirstLineThatIsNoDate()
        Using h As New frmUSHistory
            Dim item As New itemData With {.strStartDate = "1/31/2000",
                .strData = "Series X" & vbCrLf & "12/31/1999,9.00" & vbCrLf & "1/31/2000,5.41" & vbCrLf & "2/29/2000,5.50" & vbCrLf & "Note: end" & vbCrLf & "3/31/2000,5.60" & vbCrLf}
            run(h, "parseCMTData", item)
            ' Index 0 is skipped. Reading starts at strStartDate, so the earlier 1999 line is
            ' dropped, and it stops at "Note: end", so the 3/31/2000 line after it is never read.
            Assert.Equal({"1/31/2000", "2/29/2000"}, item.strDates.Skip(1).ToArray)
            Assert.Equal({5.41F, 5.5F}, item.values.Skip(1).ToArray)

            item.strData = "Series X" & vbLf & "1/31/2001,5.41" & vbLf
            ' No line matches the start date here, so a dialog shows, answered with OK, and every
            ' date stays Nothing.
            answering(Sub() run(h, "parseCMTData", item), press("OK"))
            Assert.True(item.strDates.All(Function(d) d Is Nothing))
        End Using
    End Sub
End Class
