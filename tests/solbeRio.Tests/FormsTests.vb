''' <summary>
''' The workspace's regression calculator and Create New Stock, opened through frmValuation's own
''' menu handlers on a dataset built as the loader builds it (setField1 lines).
''' </summary>
Public Class FormsTests
    Public Sub New()
        ' Each test builds its own dataset after reset, so nothing here needs the server fixture.
        reset()
    End Sub

    ''' <summary>Clicks item; a timer inside the modal loop that opens hands answer the open dialog of type T.</summary>
    Private Shared Sub clickAnswering(Of T As Form)(ByVal item As ToolStripItem, ByVal answer As Action(Of T))
        ' Unlike answering, this waits for a form of type T and stops the timer at the first hit,
        ' so answer runs only once even if the dialog stays open.
        Using tm As New Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    Dim dlg As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                                    If dlg Is Nothing Then Exit Sub
                                    tm.Stop()
                                    answer(dlg)
                                End Sub
            tm.Start()
            ' click runs the menu handler, whose modal loop lets the timer fire.
            click(item)
        End Using
    End Sub

    ''' <summary>A stock as a loaded dataset makes it: name, then field=value lines.</summary>
    Private Shared Function stock(ByVal name As String, ByVal selected As String, ParamArray fieldValues() As String) As clsSecurity
        ' The three-part arrays passed to setField1 have the same form as the loader's dataset
        ' lines. Selected is set first, then each field/value pair; stock("E", "True", "Earnings
        ' Per Share", "7") makes two calls.
        Dim s As New clsSecurity With {.secName = name}
        s.setField1({name, "Selected", selected})
        For i As Integer = 0 To fieldValues.Length - 1 Step 2
            s.setField1({name, fieldValues(i), fieldValues(i + 1)})
        Next
        Return s
    End Function

    <Fact>
    Public Sub RegressionFitsTheSelectedStocksWithBothValues()
        ' Empty ticker rules, so no rules are applied to these stocks.
        tickerRules = New List(Of String)
        security = New Dictionary(Of String, clsSecurity)
        ' Only A, B and C enter the fit: D is unselected and E has no Market Price.
        For Each s As clsSecurity In {stock("A", "True", "Earnings Per Share", "1", "Market Price", "3", "Beta", "1.1"),
                                      stock("B", "True", "Earnings Per Share", "2", "Market Price", "5"),
                                      stock("C", "True", "Earnings Per Share", "3", "Market Price", "8"),
                                      stock("D", "False", "Earnings Per Share", "10", "Market Price", "0", "Beta", "0.9"),
                                      stock("E", "True", "Earnings Per Share", "7")}
            security.Add(s.secName, s)
        Next
        Dim fv As New frmValuation
        click(fv.RegressionCalculatorToolStripMenuItem)
        ' The menu handler shows the default frmRegression, so the same instance is read here.
        Dim f As frmRegression = Global.solbeRio.My.MyProject.Forms.frmRegression
        Try
            f.cmbDependent.SelectedItem = "Market Price"
            f.cmbExplanatory.SelectedItem = "Earnings Per Share"
            f.btnCalculate.PerformClick()
            ' y on x over A, B, C: slope 5/2, intercept 16/3 - 2.5 * 2, R-squared 25 / (2 * 38/3).
            Assert.Equal("Stocks used: 3", f.lblCount.Text)
            Assert.Equal("Slope: " & FormatNumber(2.5, 4), f.lblSlope.Text)
            Assert.Equal("Intercept: " & FormatNumber(1 / 3, 4), f.lblIntercept.Text)
            Assert.Equal("R-squared: " & FormatNumber(75 / 76, 4), f.lblRSquared.Text)

            ' Only A has Beta among the selected stocks.
            f.cmbDependent.SelectedItem = "Beta"
            f.btnCalculate.PerformClick()
            ' With only one usable stock the fit is refused. The slope label falls back to its
            ' bare caption and the status line gives the reason.
            Assert.Equal("Stocks used: 1", f.lblCount.Text)
            Assert.Equal("Slope", f.lblSlope.Text)
            Assert.Equal("At least two selected stocks need values for both fields", f.lblStatus.Text)
        Finally
            ' Closed and disposed in Finally, so an assertion failure does not leave the forms
            ' open for the next test.
            f.Close()
            fv.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CreateNewStockAddsItWithTickersAndLinksAndRefusesBlankOrKnownNames()
        boolDemoVersion = False
        tickerRules = New List(Of String)
        ' A single filing-type line whose link setLinkFiles reads. The new stock's link is built
        ' from it.
        contentFilingType = "10-Q=Header=SEC Filings=Display=Quarterly=Link=http://www.sec.example/q?t=ftsftsfts"
        setLinkFiles(New ComboBox)
        security = New Dictionary(Of String, clsSecurity)
        security.Add("A", stock("A", "True", "Market Price", "3"))
        Dim fv As New frmValuation
        clickAnswering(Of frmNewStock)(fv.CreateNewStockToolStripMenuItem,
            Sub(dlg)
                dlg.txtStockName.Text = "Delta Inc"
                dlg.txtSector.Text = "Energy"
                dlg.dgTickers.Rows(0).Cells(1).Value = "DLT"
                ' Index 1 is the configured 10-Q, as the filingType assertion below shows.
                dlg.cmbFilingType.SelectedIndex = 1
                dlg.btnOK.PerformClick()
            End Sub)

        ' The indexer throws if the dialog added no stock under that name.
        Dim s As clsSecurity = security("Delta Inc")
        Assert.Contains("Delta Inc", fv.cmbSecurity.Items.Cast(Of String))
        Assert.Equal("Energy", s.sectorName)
        ' An industry that was not entered becomes "Demo Industry".
        Assert.Equal("Demo Industry", s.industryName)
        Assert.Equal("10-Q", s.filingType)
        ' Blank tickers take the Yahoo Ticker, and every field starts at 0.
        Assert.All(s.getTickerList.Values, Sub(v) Assert.Equal("DLT", v))
        Assert.Equal(0, s.getValue("Market Price"))
        Dim tv As New TreeView
        s.setLinks(tv)
        Assert.Equal("SEC Filings", tv.Nodes(0).Text)
        ' The link template's ticker part is filled with the Yahoo ticker DLT.
        Assert.Equal("http://www.sec.example/q?t=DLT", tv.Nodes(0).Nodes(0).Tag)

        ' A name already there: refused in the status line, nothing added.
        clickAnswering(Of frmNewStock)(fv.CreateNewStockToolStripMenuItem,
            Sub(dlg)
                dlg.txtStockName.Text = "A"
                dlg.btnOK.PerformClick()
            End Sub)
        Assert.Equal("This stock is already in the dataset; you can edit it's parameters by selecting it", fv.lblStatus.Text)
        ' Two stocks: A and Delta Inc.
        Assert.Equal(2, security.Count)

        ' A blank name: refused with a message box, nothing added.
        Dim boxType As String = Nothing
        clickAnswering(Of frmNewStock)(fv.CreateNewStockToolStripMenuItem,
            Sub(dlg)
                ' The message box is modal inside the dialog's OK handler, so a second timer is
                ' needed to close it. It takes the last open form that is neither the dialog nor
                ' the workspace, then disposes itself so it acts only once.
                Dim tm As New Timer With {.Interval = 100}
                AddHandler tm.Tick, Sub()
                                        Dim box As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) Not TypeOf x Is frmNewStock AndAlso Not TypeOf x Is frmValuation)
                                        If box Is Nothing Then Exit Sub
                                        tm.Dispose()
                                        boxType = box.GetType.FullName
                                        box.Close()
                                    End Sub
                tm.Start()
                dlg.btnOK.PerformClick()
            End Sub)
        ' The type name shows that a message box, not some other form, refused the blank name.
        Assert.Contains("MessageBox", boxType)
        Assert.Equal(2, security.Count)
        fv.Dispose()
    End Sub
End Class
