''' <summary>
''' Lets the user choose which stocks in the shared security dictionary are selected. The selection
''' state lives only in each clsSecurity's stockSelected value, so the grid is just a filtered view
''' of that dictionary. cmbSubset picks a kind of filter and fills cmbSIC with the values for that
''' kind. setView then filters security.Values by the current cmbSIC text and binds the result to
''' dg. Bulk actions in cmbSelector, cell clicks in the Selected column and a typed ticker list all
''' change stockSelected and then rebuild the view. Accept hides the form and calls
''' frmValuation.acceptSelections, while every other way out only hides the form, so one instance
''' and its state are reused.
''' </summary>
Public Class frmSubset
    Public boolAccept As Boolean = False
    ''' <summary>
    ''' The handlers match on the combo's display text, so each of these strings is both the visible
    ''' item and the key its Select Case looks for. Editing one changes both the label and the
    ''' match.
    ''' </summary>
    Const cViewAllStocks = "View All Stocks"
    Const cViewIndustry = "View By Industry"
    Const cViewSector = "View By Sector"
    Const cViewSIC = "View By SIC Code"
    Const cViewIndex = "View by Index"
    Const cViewIndividual = "Select Individual Stocks"
    Const cSelectUnselectAll = "Unselect All Stocks in Dataset"
    Const cSelectSelectAll = "Select All Stocks in Dataset"
    Const cSelectSelectOnly = "Select Only the Stocks Being Viewed, Unselect All Others"
    Const cSelectUnselectOnly = "Unselect Only Stocks Being Viewed, Select All Others"
    Const cSelectSelectView = "Select All Stocks Being Viewed, Leave Others As Is"
    Const cSelectUnselectView = "Unselect All Stocks Being Viewed, Leave Others As Is"
    ''' <summary>
    ''' Holds the initial prompt text of txtTickers, captured at load. A click clears the box only
    ''' while it still shows this text, and the ticker accept ignores it.
    ''' </summary>
    Dim strWatermark As String
    ''' <summary>
    ''' Index of the last column built in setDataTable, kept as text. setView hides every grid
    ''' column past it.
    ''' </summary>
    Dim nDGCols As String

    ''' <summary>
    ''' Created on first use and then reused, so the SIC description window is a single instance
    ''' owned by this form.
    ''' </summary>
    Dim fSICList As frmSupport

    ''' <summary>
    ''' Closing by the user is cancelled and the form only hidden, so the same instance and its grid state are
    ''' reused next time; closing counts as not accepting.
    ''' </summary>
    Private Sub frmSubset_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        boolAccept = False
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
    Private Sub frmSubset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        garreriaCommon.initializeDataGridView(dg, False)
        With cmbSubset
            .Items.Clear()
            With .Items
                .Add(cViewAllStocks)
                .Add(cViewIndustry)
                .Add(cViewSector)
                .Add(cViewSIC)
                .Add(cViewIndex)
                .Add(cViewIndividual)
            End With
        End With
        cmbSubset.SelectedIndex = 0

        With cmbSelector
            .Items.Clear()
            With .Items
                ' This placeholder matches no case in cmbSelector_SelectedIndexChanged. Selecting
                ' it, including the reset at load, only rebuilds and refilters the grid without
                ' changing any selection.
                .Add("Selections...")
                .Add(cSelectUnselectAll)
                .Add(cSelectSelectAll)
                .Add(cSelectSelectOnly)
                .Add(cSelectUnselectOnly)
                .Add(cSelectSelectView)
                .Add(cSelectUnselectView)
            End With
            .SelectedIndex = 0
        End With

        setDataTable()
        ' Captured after load so the watermark is whatever text the designer gave the box.
        strWatermark = txtTickers.Text
    End Sub

    ''' <summary>
    ''' Rebuilds the seven fixed columns. Their names ("Stock Name", "Selected", "Ticker") are
    ''' looked up elsewhere, and each DataPropertyName ties a column to a clsSecurity property when
    ''' setView binds the list.
    ''' </summary>
    Private Sub setDataTable()
        With dg
            ' Unbound first: Mono leaves columns rebuilt on a bound grid empty.
            .DataSource = Nothing
            .Columns.Clear()
            .Columns.Add("Stock Name", "Stock Name")
            .Columns(0).DataPropertyName = "stockName"
            .Columns(0).SortMode = DataGridViewColumnSortMode.Automatic

            .Columns.Add("Selected", "Selected")
            .Columns(1).DataPropertyName = "stockSelected"
            .Columns(1).SortMode = DataGridViewColumnSortMode.Automatic

            .Columns.Add("Industry", "Industry")
            .Columns(2).DataPropertyName = "stockIndustry"
            .Columns(2).SortMode = DataGridViewColumnSortMode.Automatic

            .Columns.Add("Sector", "Sector")
            .Columns(3).DataPropertyName = "stockSector"
            .Columns(3).SortMode = DataGridViewColumnSortMode.Automatic

            .Columns.Add("SIC Code", "SIC Code")
            .Columns(4).DataPropertyName = "stockSIC"
            .Columns(4).SortMode = DataGridViewColumnSortMode.Automatic

            .Columns.Add("Index", "Indexes")
            .Columns(5).DataPropertyName = "stockIndexes"
            .Columns(5).SortMode = DataGridViewColumnSortMode.Automatic

            .Columns.Add("Ticker", "Ticker")
            .Columns(6).DataPropertyName = "stockTicker"
            .Columns(6).SortMode = DataGridViewColumnSortMode.Automatic

            ' Columns 0 to 6 are the ones defined above. Any further columns that appear when the
            ' list is bound are hidden by setView.
            nDGCols = CStr(6)
            dg.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End With
    End Sub

    Private Sub cmbSubset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSubset.SelectedIndexChanged

        ' The old list is cleared first so the All Stocks and Individual views leave cmbSIC empty.
        ' An empty cmbSIC makes setView show every stock.
        cmbSIC.DataSource = Nothing

        Select Case cmbSubset.Text
            Case cViewAllStocks
                lblSIC.Text = ""
                garreriaCommon.setlabeltext(lblView, "All stocks are listed. Click on the dropdown next to 'Select View' to make your selections", Color.LightGreen, Color.Black)
            Case cViewIndustry
                lblSIC.Text = "Select Industry"
                cmbSIC.DataSource = (modValuation.industryList)
                garreriaCommon.setlabeltext(lblView, "Industries are listed next to 'Select Industry'.  Select the industry and click the 'Make Selections' dropdown to quickly choose your subset.  Select or unselect individual stocks by clicking True or False in the 'Selected' column. When you are done, click 'Accept'", Color.LightCyan, Color.Black)

            Case cViewSector
                lblSIC.Text = "Select Sector"
                cmbSIC.DataSource = (modValuation.sectorList)
                garreriaCommon.setlabeltext(lblView, "Sectors are listed next to 'Select Sector'.  Select the sector and click the 'Make Selections' dropdown to quickly choose your subset.  Select or unselect individual stocks by clicking True or False in the 'Selected' column. When you are done, click 'Accept'", Color.LightCoral, Color.Black)

            Case cViewSIC
                lblSIC.Text = "Select SIC Code"
                cmbSIC.DataSource = (modValuation.SICList)
                garreriaCommon.setlabeltext(lblView, "SIC codes are listed next to 'Select SIC Code'.  Select the code and click the 'Make Selections' dropdown to quickly choose your subset.  Select or unselect individual stocks by clicking True or False in the 'Selected' column.When you are done, click 'Accept'", Color.LightYellow, Color.Black)

            Case cViewIndex
                lblSIC.Text = "Select Index"
                cmbSIC.DataSource = (modValuation.indexList)
                garreriaCommon.setlabeltext(lblView, "Indexes are listed next to 'Select Index'.  Select the index and click the 'Make Selections' dropdown to quickly choose your subset.  Select or unselect individual stocks by clicking True or False in the 'Selected' column. When you are done, click 'Accept'", Color.LightSeaGreen, Color.Black)

            Case cViewIndividual
                lblSIC.Text = ""
                garreriaCommon.setlabeltext(lblView, "All stocks are listed.  Click the dropdown next to 'Make Selections' to Unselect All Stocks and then select individual stocks by clicking True or False in the 'Selected' column", Color.LightCoral, Color.Black)
        End Select
        lblView.Refresh()

        ' Makes the first listed value the active filter, so the grid shows a real subset instead
        ' of nothing.
        If cmbSIC.Items.Count > 0 Then cmbSIC.SelectedIndex = 0
        ' Resets the bulk-action combo to its placeholder. Picking the same action again later is
        ' then a change and fires its handler.
        If cmbSelector.Items.Count > 0 Then cmbSelector.SelectedIndex = 0

    End Sub

    Private Sub cmbSIC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSIC.SelectedIndexChanged
        ' The grid is refiltered before the tooltip work, so a failed description lookup cannot
        ' stop the view from updating.
        setView()

        Try

            ' Case-insensitive test of the view name. Only the SIC view gets a per-code
            ' description tooltip.
            If cmbSubset.Text.ToLower = cViewSIC.ToLower Then
                Dim strT = cmbSIC.Text
                If cmbSIC.Text <> "" Then
                    ' A code with no entry in SICDescriptions can throw here. The Catch then falls
                    ' back to the generic tooltip.
                    Me.ToolTip1.SetToolTip(cmbSIC, SICDescriptions(cmbSIC.Text))
                End If
            Else
                Me.ToolTip1.SetToolTip(cmbSIC, "Select Sub Items")
            End If
        Catch ex As Exception
            Me.ToolTip1.SetToolTip(cmbSIC, "Select Sub Items")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the filtered list from the current view and cmbSIC text and binds it through a new
    ''' BindingSource. For example, View By Sector with "Energy" in cmbSIC binds only the stocks
    ''' whose stockSector is exactly "Energy".
    ''' </summary>
    Sub setView()
        'subset security list
        Dim bs = New BindingSource()
        Dim selectedStocks As IEnumerable(Of clsSecurity)
        ' With nothing in cmbSIC, every stock is shown whatever view is chosen, including a filter
        ' view whose list is empty.
        If cmbSIC.Items Is Nothing OrElse cmbSIC.Items.Count = 0 Then
            selectedStocks = From c In security.Values
                                  Select c
        ElseIf cmbSubset.Text = cViewAllStocks Then
            selectedStocks = From c In security.Values
                                  Select c
        ElseIf cmbSubset.Text = cViewIndividual Then
            selectedStocks = From c In security.Values
                                  Select c
        ElseIf cmbSubset.Text = cViewIndustry Then
            selectedStocks = From c In security.Values
                                  Where c.stockIndustry = cmbSIC.Text
                                  Select c
        ElseIf cmbSubset.Text = cViewSector Then
            selectedStocks = From c In security.Values
                                  Where c.stockSector = cmbSIC.Text
                                  Select c
        ElseIf cmbSubset.Text = cViewSIC Then
            selectedStocks = From c In security.Values
                                  Where c.stockSIC = cmbSIC.Text
                                  Select c
        ElseIf cmbSubset.Text = cViewIndex Then
            selectedStocks = From c In security.Values
                                  Where c.indexContains(cmbSIC.Text)
                                  Select c
        Else
            Exit Sub
        End If
        bs.DataSource = selectedStocks.ToList
        dg.DataSource = bs
        ' Hides every column after the predefined ones, so only the seven fixed columns stay
        ' visible.
        For counter = 0 To dg.ColumnCount - 1
            If counter > nDGCols Then
                dg.Columns(counter).Visible = False
            End If
        Next counter

    End Sub

    Private Sub frmSubset_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the grid anchored at its top-left corner and stretched to 5 pixels short of the
        ' form's right and bottom edges.
        dg.Width = Me.ClientRectangle.Width - dg.Left - 5
        dg.Height = Me.ClientRectangle.Height - dg.Top - 5
    End Sub

    ''' <summary>
    ''' Applies a bulk selection to the security dictionary. The "Viewed" cases read each grid row's
    ''' Stock Name as the dictionary key and skip names the dictionary lacks. The "Only" cases first
    ''' set every stock one way and then flip the viewed rows, so viewing 3 stocks out of 100 with
    ''' Select Only leaves exactly those 3 selected.
    ''' </summary>
    Private Sub cmbSelector_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelector.SelectedIndexChanged
        Dim s1 As clsSecurity
        Dim r1 As DataGridViewRow
        Dim KeyName As String

        Select Case cmbSelector.Text
            Case cSelectSelectAll
                For Each s1 In security.Values
                    s1.stockSelected = "True"
                Next
            Case cSelectUnselectAll
                For Each s1 In security.Values
                    s1.stockSelected = "False"
                Next
            Case cSelectSelectView
                For Each r1 In dg.Rows
                    KeyName = r1.Cells(dg.Columns("Stock Name").Index).Value
                    If security.ContainsKey(KeyName) Then
                        security(KeyName).stockSelected = "True"
                    End If
                Next
            Case cSelectUnselectView
                For Each r1 In dg.Rows
                    KeyName = r1.Cells(dg.Columns("Stock Name").Index).Value
                    If security.ContainsKey(KeyName) Then
                        security(KeyName).stockSelected = "False"
                    End If
                Next
            Case cSelectSelectOnly
                For Each s1 In security.Values
                    s1.stockSelected = "False"
                Next
                For Each r1 In dg.Rows
                    KeyName = r1.Cells(dg.Columns("Stock Name").Index).Value
                    If security.ContainsKey(KeyName) Then
                        security(KeyName).stockSelected = "True"
                    End If
                Next
            Case cSelectUnselectOnly
                For Each s1 In security.Values
                    s1.stockSelected = "True"
                Next
                For Each r1 In dg.Rows
                    KeyName = r1.Cells(dg.Columns("Stock Name").Index).Value
                    If security.ContainsKey(KeyName) Then
                        security(KeyName).stockSelected = "False"
                    End If
                Next
        End Select

        ' The grid is rebuilt and rebound so it shows the new flags. The filter survives because
        ' setView reads cmbSubset and cmbSIC again.
        setDataTable()
        setView()

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellContentClick

        Dim strColName As String = dg.Columns(e.ColumnIndex).Name()
        ' A negative row index is the header row, which is not toggled.
        If strColName = "Selected" AndAlso e.RowIndex >= 0 Then
            'toggle true/false
            Dim stockName = CType((dg(dg.Columns("Stock Name").Index, e.RowIndex).Value), String)

            ' Any value other than "True" is treated as false and becomes "True". Both the cell
            ' and the dictionary entry are set, so they agree without a rebind.
            If security.ContainsKey(stockName) AndAlso dg(e.ColumnIndex, e.RowIndex).Value = "True" Then
                dg(e.ColumnIndex, e.RowIndex).Value = "False"
                security(stockName).stockSelected = "False"
            ElseIf security.ContainsKey(stockName) Then
                'stock must be false, so change to true
                dg(e.ColumnIndex, e.RowIndex).Value = "True"
                security(stockName).stockSelected = "True"
            End If
        End If
    End Sub

    Private Sub btnAcceptSelections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptSelections.Click
        ' boolAccept is set before hiding so that anything reading it sees the accepted state by
        ' the time acceptSelections runs.
        boolAccept = True
        Me.Hide()
        frmValuation.acceptSelections()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        boolAccept = False
        Me.Hide()
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If txtStockName.Text = "" Then
            Exit Sub
        End If

        Dim nName As Integer = dg.Columns("Stock Name").Index()

        ' The radio button chooses whether the text is matched against the Stock Name column or
        ' the Ticker column. The text that grdFind returns is shown in lblView.
        If rdName.Checked Then
            garreriaCommon.setlabeltext(lblView, garreriaCommon.grdFind(txtStockName.Text, dg, False, nName, nName), Color.LightGreen, Color.Black)
        Else
            nName = dg.Columns("Ticker").Index()
            garreriaCommon.setlabeltext(lblView, garreriaCommon.grdFind(txtStockName.Text, dg, False, nName, nName), Color.LightGreen, Color.Black)
        End If

    End Sub

    Private Sub txtStockName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStockName.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Enter in the search box runs the same search as the Find button.
            btnFind.PerformClick()
        End If
    End Sub

    Private Sub txtTickers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTickers.Click
        If txtTickers.Text = strWatermark Then
            txtTickers.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole selection with the comma-separated tickers typed in and then accepts.
    ''' Line breaks are stripped first, so a pasted "AAPL,\r\nMSFT" becomes "AAPL,MSFT" and splits
    ''' into two trimmed tickers.
    ''' </summary>
    Private Sub btnAcceptTickers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptTickers.Click
        Dim strT As String = txtTickers.Text

        strT = strT.Replace(Chr(10).ToString, "")
        strT = strT.Replace(Chr(13).ToString, "")

        If strT = strWatermark Or strT = "" Then
            Exit Sub
        End If

        Dim lstTickers = Split(strT, ",")
        Dim lstNames(lstTickers.GetUpperBound(0)) As String
        Dim counter As Integer
        Dim Found As Boolean
        Dim s1 As clsSecurity
        Dim nTicker As Integer = dg.Columns("Ticker").Index()
        Dim nName As Integer = dg.Columns("Stock Name").Index()
        ' Each ticker is matched case-insensitively by a scan of all securities, and the first
        ' match gives its stock name as the dictionary key. A trailing comma yields an empty
        ' entry, which is reported as not found unless some security has an empty ticker.
        For counter = 0 To lstTickers.GetUpperBound(0)
            lstTickers(counter) = Trim(lstTickers(counter))
            'find ticker
            Found = False
            For Each s1 In security.Values
                If s1.stockTicker.ToLower = lstTickers(counter).ToLower Then
                    lstNames(counter) = s1.stockName
                    Found = True
                    Exit For
                End If
            Next
            ' The check is all-or-nothing. One unknown ticker reports an error and exits before
            ' any selection has been changed.
            If Not Found Then
                garreriaCommon.setlabeltext(lblView, "Ticker: " & lstTickers(counter) & " was not found", Color.Red, Color.Yellow)
                Exit Sub
            End If
        Next
        'found all of them
        For Each s1 In security.Values
            s1.stockSelected = "False"
        Next
        For counter = 0 To lstNames.GetUpperBound(0)
            If security.ContainsKey(lstNames(counter)) Then
                security(lstNames(counter)).stockSelected = True
            End If
        Next

        setDataTable()
        setView()
        ' Accepting goes through the Accept button, so it hides the form and calls
        ' frmValuation.acceptSelections exactly as a manual accept would.
        btnAcceptSelections.PerformClick()

    End Sub

    Private Sub txtTickers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTickers.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' The key is marked handled and any newline it left in the text is stripped in
            ' btnAcceptTickers_Click.
            e.Handled = True
            btnAcceptTickers.PerformClick()
        End If
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        ' Behaves like Cancel: the form is hidden and nothing is accepted.
        boolAccept = False
        Me.Hide()
    End Sub

    Private Sub SICCodesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SICCodesToolStripMenuItem.Click
        If fSICList Is Nothing Then
            fSICList = New frmSupport
        End If
        fSICList.Text = "SIC Code Descriptions"

        With fSICList.DataGrid1
            ' Clearing the columns also removes the old rows, so reopening the window refills it
            ' instead of adding duplicate rows.
            .Columns.Clear()
            .Columns.Add("SIC Code", "SIC Code")
            .Columns.Add("Description", "Description")

            Dim obj(1) As String
            Dim s As String
            For Each s In SICDescriptions.Keys
                obj(0) = s
                obj(1) = SICDescriptions(s)
                .Rows.Add(obj)
            Next
            .AutoResizeColumns()
        End With

        ' The window is shown owned by this form only when hidden, and a minimized or maximized
        ' window is restored to normal size.
        If Not fSICList.Visible Then
            fSICList.Show(Me)
        End If
        If fSICList.WindowState <> FormWindowState.Normal Then
            fSICList.WindowState = FormWindowState.Normal
        End If
    End Sub
End Class
