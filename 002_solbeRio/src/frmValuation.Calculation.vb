' Drives the valuation form: it checks the model and discount-rate tree selections, fills the data
' grid with the chosen security's parameters, runs the selected model, loads market data files
' into the security dictionary, saves it back to disk and lays out the controls. showSelections
' checks the three trees and records modelSelected, rate1 and rate2. When something is missing it
' sets lblModel to strIncomplete and puts a prompt in lblModel.Tag, which calculate relies on
' before it runs anything. showparameters pushes the security and rate choices into dgData through
' the vModels entry whose index is the model node's Name. processDataContents rebuilds the
' security dictionary, either synchronously or in chunks on worker threads, and then refills
' cmbSecurity with the stocks whose stockSelected is set.
Imports Microsoft.office.interop ' Excel
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Text

Partial Public Class frmValuation
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    ''' <summary>
    ''' Checks selections in the order model, first rate, second rate and returns at the first gap,
    ''' leaving lblModel as strIncomplete and a prompt in lblModel.Tag for calculate to show. When a
    ''' step succeeds, lblModel shows each chosen path on its own line, with backslashes replaced by
    ''' "; ".
    ''' </summary>
    Private Sub showSelections()
        If TreeView1.SelectedNode Is Nothing Then Return
        ' Both discount trees must have some node selected before anything is shown, even when the
        ' model turns out to need no rate.
        If tvDisc1.SelectedNode Is Nothing Or tvDisc2.SelectedNode Is Nothing Then Return

        ' The export and paste buttons are hidden first and shown again only once an implemented
        ' model is found, so every early return leaves them hidden.
        btnExportExcel.Visible = False
        btnPasteExcel.Visible = False

        Dim strModel As String
        Dim intModel As Integer = 0
        ' The model node's Name is its index into vModels; a name that does not parse becomes 0
        ' and is treated as no model selected.
        If Not Single.TryParse(TreeView1.SelectedNode.Name, intModel) Then intModel = 0
        If intModel = 0 Then
            lblModel.Text = strIncomplete
            lblModel.Tag = "Please select the model"
            setlabeltext(lblStatus, "Model not selected", Color.OrangeRed, Color.White)
            Return
        Else
            strModel = TreeView1.SelectedNode.FullPath & Environment.NewLine
            ' A numeric model index with no object in vModels counts as not yet implemented.
            If vModels(intModel) Is Nothing Then
                setlabeltext(lblStatus, "This model has not yet been implemented", Color.OrangeRed, Color.Yellow)
                Return
            Else
                Me.btnExportExcel.Visible = True
                Me.btnPasteExcel.Visible = True

            End If
        End If


        ' With no rate needed, both rate trees are hidden and the two labels move to the top of
        ' the panel, taking tvDisc1's width.
        If vModels(intModel).needsRate1 = False And vModels(intModel).needsRate2 = False Then
            strModel = TreeView1.SelectedNode.FullPath & Environment.NewLine
            lblModel.Text = strModel.Replace("\", "; ")
            setlabeltext(lblStatus, "", Color.LightGreen, Color.Black)
            tvDisc1.Visible = False
            tvDisc2.Visible = False
            lblModel.Left = tvDisc1.Left
            lblModel.Top = 0
            lblModel.Width = tvDisc1.Width
            lblStatus.Left = tvDisc1.Left
            lblStatus.Top = lblModel.Top + lblModel.Height + 1
            lblStatus.Width = tvDisc1.Width
        Else
            tvDisc1.Visible = True
            tvDisc2.Visible = True
            lblModel.Left = tvDisc1.Left
            ' With rates needed, the labels sit below tvDisc2 even when tvDisc2 is hidden again
            ' just below for a single-rate model.
            lblModel.Top = tvDisc2.Top + tvDisc2.Height + 2
            lblModel.Width = tvDisc1.Width
            lblStatus.Left = tvDisc1.Left
            lblStatus.Top = lblModel.Top + lblModel.Height + 1
            lblStatus.Width = tvDisc1.Width
            ' The root text of tvDisc1 is reused in the prompts below, so a two-stage model's
            ' messages read "Stage 1 Discount Rate not selected".
            If vModels(intModel).needsRate2 = True Then
                tvDisc1.Nodes(0).Text = "Stage 1 Discount Rate"
            Else
                tvDisc1.Nodes(0).Text = "Discount Rate"
                tvDisc2.Visible = False
            End If
            ' A selected node that still has children is not a leaf rate; rate1 is cleared so an
            ' earlier rate is not kept.
            If tvDisc1.SelectedNode.Nodes.Count > 0 Then
                lblModel.Text = strIncomplete
                lblModel.Tag = "Please select the " & tvDisc1.Nodes(0).Text
                setlabeltext(lblStatus, tvDisc1.Nodes(0).Text & " not selected", Color.OrangeRed, Color.White)
                rate1 = ""
                Return
            End If
            strModel &= tvDisc1.SelectedNode.FullPath
            lblModel.Text = strModel.Replace("\", "; ")
            setlabeltext(lblStatus, "", Color.LightGreen, Color.Black)
            modelSelected = TreeView1.SelectedNode.Name
            rate1 = tvDisc1.SelectedNode.Name
            If vModels(intModel).needsRate2 = True Then
                ' Same leaf check for the second rate; rate2 is cleared on failure while rate1
                ' keeps the value just set.
                If tvDisc2.SelectedNode.Nodes.Count > 0 Then
                    lblModel.Text = strIncomplete
                    lblModel.Tag = "Please select the " & tvDisc2.Nodes(0).Text
                    setlabeltext(lblStatus, tvDisc2.Nodes(0).Text & " not selected", Color.OrangeRed, Color.White)
                    rate2 = ""
                    Return
                End If
                strModel &= Environment.NewLine & tvDisc2.SelectedNode.FullPath
                lblModel.Text = strModel.Replace("\", "; ")
                setlabeltext(lblStatus, "", Color.LightGreen, Color.Black)
                modelSelected = TreeView1.SelectedNode.Name
                rate1 = tvDisc1.SelectedNode.Name
                rate2 = tvDisc2.SelectedNode.Name
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights the new model node, keeps its Tag as modelTip, then refreshes the selection
    ''' labels, reloads the grid with clearing, and refreshes the login status.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        If TreeView1.SelectedNode IsNot Nothing Then TreeView1.SelectedNode.BackColor = Color.SkyBlue
        modelTip = TreeView1.SelectedNode.Tag

        showSelections()
        showparameters(True)
        checkLoginStatus(Me)
    End Sub

    ''' <summary>
    ''' Restores the previous node's colour before the selection moves, so only the current node
    ''' stays highlighted.
    ''' </summary>
    Private Sub TreeView1_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeSelect
        If TreeView1.SelectedNode IsNot Nothing Then
            TreeView1.SelectedNode.BackColor = TreeView1.BackColor
        End If
    End Sub


    ''' <summary>
    ''' rateTip holds the Tag of the rate node chosen last in either tree, while rateTip1 and
    ''' rateTip2 keep each tree's own value.
    ''' </summary>
    Private Sub tvDisc1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDisc1.AfterSelect
        If tvDisc1.SelectedNode IsNot Nothing Then tvDisc1.SelectedNode.BackColor = Color.SkyBlue
        rateTip = tvDisc1.SelectedNode.Tag
        rateTip1 = rateTip

        showSelections()
        showparameters(True)
    End Sub

    Private Sub tvDisc1_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvDisc1.BeforeSelect
        If tvDisc1.SelectedNode IsNot Nothing Then
            tvDisc1.SelectedNode.BackColor = tvDisc1.BackColor
        End If
    End Sub
    Private Sub tvDisc2_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDisc2.AfterSelect
        If tvDisc2.SelectedNode IsNot Nothing Then tvDisc2.SelectedNode.BackColor = Color.SkyBlue
        rateTip = tvDisc2.SelectedNode.Tag
        rateTip2 = rateTip

        showSelections()
        showparameters(True)
    End Sub

    Private Sub tvDisc2_BeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvDisc2.BeforeSelect
        If tvDisc2.SelectedNode IsNot Nothing Then
            tvDisc2.SelectedNode.BackColor = tvDisc2.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Needs a loaded, non-empty security dictionary and at least one stock in the combo box.
    ''' Before choosing which model method to call, it picks a default rate for any rate tree still
    ''' on a category node.
    ''' </summary>
    Private Sub calculate()
        If security Is Nothing Then Return
        If security.Count = 0 Then Return
        If cmbSecurity.Items.Count = 0 Then
            setlabeltext(lblStatus, "No stocks have been selected", Color.Red, Color.White)
            Return
        End If

        ' Determine if a model has been selected
        Dim intModel As Integer
        ' Integer parsing here must agree with the index read in showSelections; on failure the
        ' prompt that showSelections left in lblModel.Tag is shown.
        If Not Integer.TryParse(TreeView1.SelectedNode.Name, intModel) Then
            setlabeltext(lblStatus, lblModel.Tag, Color.Orange, Color.White)
            Return
        End If

        ' First check that everythign has been selected
        If vModels(intModel).needsRate1 = True And tvDisc1.SelectedNode.Nodes.Count > 0 Then
            ' Moves tvDisc1 to the root child keyed "2"; the tip and refresh steps are repeated
            ' here, and the empty Catch ignores any error, leaving the strIncomplete check below
            ' to decide.
            tvDisc1.SelectedNode = tvDisc1.Nodes(0).Nodes("2")
            Try
                rateTip = tvDisc1.SelectedNode.Tag
                rateTip1 = rateTip
                showSelections()
                showparameters(True)
            Catch ex As Exception
            End Try
        End If
        If vModels(intModel).needsRate2 = True And tvDisc2.SelectedNode.Nodes.Count > 0 Then
            tvDisc2.SelectedNode = tvDisc2.Nodes(0).Nodes("2")
            Try
                rateTip = tvDisc2.SelectedNode.Tag
                rateTip2 = rateTip
                showSelections()
                showparameters(True)
            Catch ex As Exception
            End Try
        End If
        ' After the automatic rate choice, showSelections will have cleared strIncomplete only if
        ' every needed selection is now a leaf.
        If lblModel.Text = strIncomplete Then
            setlabeltext(lblStatus, lblModel.Tag, Color.Orange, Color.White)
            Return
        End If

        Try
            ' The security is looked up by the combo box text; a missing key throws and ends up in
            ' the error message at the end.
            Dim sb As clsSecurity = security(cmbSecurity.Text)
            ' Merton's model (cmOption) overrides only calculate1 and uses it; cmREModel, cmEGModel and
            ' any path containing "2 Stage" use calculate2; every other model uses calculate1.
            If TreeView1.SelectedNode.Name = cmOption Then
                vModels(intModel).calculate1(sb, dgData)
            ElseIf TreeView1.SelectedNode.Name = cmREModel Then
                vModels(intModel).calculate2(sb, dgData)
            ElseIf TreeView1.SelectedNode.Name = cmEGModel Then
                vModels(intModel).calculate2(sb, dgData)
            ElseIf TreeView1.SelectedNode.FullPath.Contains("2 Stage") Then
                vModels(intModel).calculate2(sb, dgData)
            Else
                vModels(intModel).calculate1(sb, dgData)
            End If
            ' Whichever calculate method ran, writeAdditional and checkCalcValue follow, and
            ' checkCalcValue reports into lblStatus.
            vModels(intModel).writeAdditional(sb, dgData)
            vModels(intModel).checkCalcValue(lblStatus, dgData)
            ' When boolCalcAll is set, grid display and the details window are both skipped.
            If boolCalcAll = False Then
                dgData.showGrid()
            End If
            If vModels(intModel).hasDetails() = True And boolCalcAll = False Then
                ' fDetails is created once and reused; its grid columns and data source are
                ' cleared so that showDetails starts from an empty grid.
                If fDetails Is Nothing Then
                    fDetails = New frmSupport
                End If
                fDetails.DataGrid1.Columns.Clear()
                fDetails.DataGrid1.DataSource = Nothing
                vModels(intModel).showDetails(sb, fDetails, TreeView1.SelectedNode.FullPath.Replace("\", "; "))
                ' The details window is shown, and restored if minimized, only when showDetails
                ' added rows; otherwise it is hidden.
                If fDetails.DataGrid1.Rows.Count > 0 Then
                    fDetails.Show()
                    If fDetails.WindowState = FormWindowState.Minimized Then fDetails.WindowState = FormWindowState.Normal
                Else
                    fDetails.Hide()
                End If
            ElseIf fDetails IsNot Nothing Then
                fDetails.Hide()
            End If

        Catch ex As Exception
            setlabeltext(lblStatus, "Error: " & ex.Message, Color.Orange, Color.White)
        End Try

    End Sub

#End Region

    Private Sub cmdCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculate.Click
        calculate()
    End Sub

    Private Sub cmbSecurity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSecurity.SelectedIndexChanged
        If boolDemoVersion = True Then
            ' With five or more stocks listed, choosing an index above 5 (for example 6) resets
            ' the selection to the first stock, while index 3 passes straight to showparameters.
            If cmbSecurity.Items.Count >= 5 And cmbSecurity.SelectedIndex > 5 Then
                setlabeltext(lblStatus, "Only the first five stocks can be studied in the demo version", Color.Magenta, Color.White)
                cmbSecurity.SelectedIndex = 0
                Return
            End If
        End If
        showparameters(True)
    End Sub

    ''' <summary>
    ''' Acts only when the combo box text is a known security and the model node is a numeric leaf
    ''' with an implemented model. It resets imputed values, writes parameters and raw values into
    ''' dgData, then applies rate types according to the model's needsRate flags.
    ''' </summary>
    Public Sub showparameters(ByVal boolClearGrid As Boolean)
        If security Is Nothing Then Return

        Dim sb As clsSecurity
        Dim intModel As Integer
        If security.ContainsKey(cmbSecurity.Text) = True Then
            sb = security(cmbSecurity.Text)
            If boolCalcAll = False Then
                ' Support links in tvSupport are refreshed only outside boolCalcAll runs.
                sb.setLinks(tvSupport)
            End If
            If TreeView1.SelectedNode IsNot Nothing Then
                If Not Single.TryParse(TreeView1.SelectedNode.Name, intModel) Then Return
                If TreeView1.SelectedNode.Nodes.Count = 0 Then
                    sb.resetImputed()
                    If vModels(intModel) Is Nothing Then Return
                    vModels(intModel).setParameters(sb, dgData, boolClearGrid)
                    showRawValues(sb, dgData)
                    ' No-rate models need nothing more. Two-rate models apply each rate only when
                    ' its tree has a leaf selected, and single-rate models pass tvDisc1's node
                    ' name without that check.
                    If vModels(intModel).needsRate1 = False And vModels(intModel).needsRate2 = False Then
                    ElseIf vModels(intModel).needsRate1 = True And vModels(intModel).needsRate2 = True Then
                        If tvDisc1.SelectedNode IsNot Nothing AndAlso tvDisc1.SelectedNode.Nodes.Count = 0 Then
                            vModels(intModel).setRateType1(tvDisc1.SelectedNode.Name, sb, dgData)
                        End If
                        If tvDisc2.SelectedNode IsNot Nothing AndAlso tvDisc2.SelectedNode.Nodes.Count = 0 Then
                            vModels(intModel).setRateType2(tvDisc2.SelectedNode.Name, sb, dgData)
                        End If
                    ElseIf vModels(intModel).needsRate1 = True And vModels(intModel).needsRate2 = False Then
                        vModels(intModel).setRateType(tvDisc1.SelectedNode.Name, sb, dgData)
                    End If
                    If boolCalcAll = False Then
                        dgData.showGrid()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each line has the form name=field=value; lines with fewer than three parts, or whose name is
    ''' not already in security, are skipped, and parts after the third are ignored.
    ''' </summary>
    Private Sub updateMarketData(ByVal contents As String)
        lblStatus.Text = "Processing step 1 of 3"
        lblStatus.Refresh()

        Dim allStk() As String = Split(contents, Environment.NewLine)

        lblStatus.Text = "Processing step 2 of 3"
        lblStatus.Refresh()

        Dim i, c As Integer
        Dim fld() As String
        c = UBound(allStk)
        For i = 0 To c
            If i Mod 100 = 0 Then
                lblStatus.Text = "Processing " & FormatNumber(i * 100 / c, 2) & "%"
                lblStatus.Refresh()
            End If

            fld = Split(allStk(i), "=")
            If fld.GetUpperBound(0) >= 2 Then
                If security.ContainsKey(fld(0)) = True Then
                    security(fld(0)).updateMarketDataField(fld(1), fld(2))
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the security dictionary, then hands the text to clsProcessDataContents in pieces of
    ''' at least 1,000,000 characters. Larger pieces are parsed on a new thread while the form keeps
    ''' pumping messages, and the final piece under that size is parsed on the calling thread.
    ''' </summary>
    Private Sub processDataContentsAsync(ByVal contents As String)
        security = New Dictionary(Of String, clsSecurity)

        Dim counter As Integer
        Dim chunkParser As clsProcessDataContents
        Dim thr As System.Threading.Thread

        Do While True
            setlabeltext(lblStatus, "Please wait... Bytes remaining: " & contents.Length, Color.Navy, Color.White)
            If contents.Length < 1000000 Then
                chunkParser = New clsProcessDataContents
                chunkParser.contents = contents
                chunkParser.processDataSubString()
                Exit Do
            Else
                ' The cut is made at the first line break at or after position 1,000,000, so no
                ' record is split; 2,500,000 characters become two threaded chunks of about a
                ' million and a final synchronous one.
                counter = contents.IndexOf(Environment.NewLine, 1000000)
                ' A new parser for this chunk
                chunkParser = New clsProcessDataContents
                chunkParser.contents = contents.Substring(0, counter)
                thr = New System.Threading.Thread(AddressOf chunkParser.processDataSubString)
                thr.Start()
                ' Skips the line break that ends the chunk, so the next chunk starts at the
                ' beginning of a record.
                contents = contents.Substring(counter + Environment.NewLine.Length)
                ' Waits for each chunk's thread before the next one starts, so chunks are parsed
                ' one at a time while DoEvents keeps the form responsive.
                Do While thr.IsAlive = True
                    Application.DoEvents()
                Loop

            End If

        Loop

        ' Now populate the securities combo box
        setlabeltext(lblStatus, "Populating securites...", Color.Navy, Color.White)
        cmbSecurity.Items.Clear()
        For Each sb As clsSecurity In security.Values
            If sb.stockSelected Then
                cmbSecurity.Items.Add(sb.secName)
            End If
        Next
        ' Sorting is switched on only once items exist.
        If cmbSecurity.Items.Count > 0 Then cmbSecurity.Sorted = True

    End Sub

    Private Sub processDataContents(ByVal contents As String)
        setlabeltext(lblStatus, "Analyzing contents... please wait ", Color.DarkGreen, Color.White)

        ' A non-empty Decompress result replaces the input; otherwise the text is parsed as given.
        Dim temp As String = Decompress(contents)
        If temp <> "" Then
            contents = temp
        End If

        ' The menu item's check state picks the chunked threaded parser or the single-pass one.
        If ProcessDataAsynchronouslyToolStripMenuItem.CheckState = CheckState.Checked Then
            processDataContentsAsync(contents)
        Else
            processDataContentsSync(contents)
        End If

    End Sub
    ''' <summary>
    ''' Parses name=field=value lines into a new security dictionary, creating a clsSecurity the
    ''' first time a name appears. A Header or LinkHeader field, in any letter case, goes to
    ''' setWebLink and every other field goes to setField1.
    ''' </summary>
    Private Sub processDataContentsSync(ByVal contents As String)
        lblStatus.Text = "Processing step 1 of 3"
        lblStatus.Refresh()

        Dim allStk() As String = Split(contents, Environment.NewLine)

        lblStatus.Text = "Processing step 2 of 3"
        lblStatus.Refresh()

        security = New Dictionary(Of String, clsSecurity)
        Dim i, c As Integer
        Dim fld() As String

        c = UBound(allStk)
        For i = 0 To c
            If i Mod 100 = 0 Then
                lblStatus.Text = "Processing " & FormatNumber(i * 100 / c, 2) & "%"
                lblStatus.Refresh()
                ' Every 100 lines the status is refreshed and DoEvents lets the form repaint
                ' during long loads.
                Application.DoEvents()
            End If

            fld = Split(allStk(i), "=")
            ' Skips lines with fewer than three parts, an empty name, a name starting with "0", or
            ' a name whose trimmed text starts with "(".
            If fld.GetUpperBound(0) >= 2 And fld(0).StartsWith("0") = False And fld(0) <> "" And fld(0).Trim.StartsWith("(") = False Then
                If security.ContainsKey(fld(0)) = True Then
                    If fld(1).ToLower = "Header".ToLower Or fld(1).ToLower = "LinkHeader".ToLower Then
                        security(fld(0)).setWebLink(fld)
                    Else
                        security(fld(0)).setField1(fld)
                    End If
                Else
                    Dim sb As New clsSecurity
                    sb.secName = fld(0)
                    If fld(1).ToLower = "Header".ToLower Or fld(1).ToLower = "LinkHeader".ToLower Then
                        sb.setWebLink(fld)
                    Else
                        sb.setField1(fld)
                    End If
                    security.Add(fld(0), sb)
                End If
            End If
        Next
        ' The audit runs after every record has been loaded and before the combo box is filled.
        auditSecurities()

        ' Now populate the securities combo box
        cmbSecurity.Items.Clear()

        For Each sb As clsSecurity In security.Values
            If sb.stockSelected Then
                cmbSecurity.Items.Add(sb.secName)
            End If
        Next
        If cmbSecurity.Items.Count > 0 Then cmbSecurity.Sorted = True


    End Sub

    ''' <summary>
    ''' Records the cell being edited and keeps its value from before the edit in the cell's Tag.
    ''' </summary>
    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        editRow = e.RowIndex
        editCol = e.ColumnIndex
        DataGridView1.Item(editCol, editRow).Tag = DataGridView1.Item(editCol, editRow).Value
    End Sub


    Private Sub DataGridView1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.MouseLeave
        ToolTip1.SetToolTip(DataGridView1, "")
    End Sub

    Private Sub DataGridView1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseMove
        ' Tooltips apply only over column 0 of a data row; mouseRow makes SetToolTip run once for
        ' each row change rather than on every mouse move.
        If DataGridView1.HitTest(e.X, e.Y).ColumnIndex = 0 And DataGridView1.HitTest(e.X, e.Y).RowIndex > -1 Then
            If DataGridView1.HitTest(e.X, e.Y).RowIndex <> mouseRow Then
                mouseRow = DataGridView1.HitTest(e.X, e.Y).RowIndex
                ' The cell text in column 0 is the key looked up in descriptions for the tooltip
                ' text.
                Dim key As String = DataGridView1.Item(DataGridView1.HitTest(e.X, e.Y).ColumnIndex, DataGridView1.HitTest(e.X, e.Y).RowIndex).Value
                If descriptions(key) = True Then
                    ToolTip1.SetToolTip(DataGridView1, descriptions.item(key))
                Else
                    ToolTip1.SetToolTip(DataGridView1, "")
                End If
            End If
        Else
            ' Leaving column 0 resets mouseRow to -1, so coming back to the same row sets its
            ' tooltip again.
            mouseRow = -1
            ToolTip1.SetToolTip(DataGridView1, "")
        End If
    End Sub

    Private Sub DataGridView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseUp
    End Sub

#Region "Main Menu Options"
    ''' <summary>
    ''' Refuses when no securities exist or in the demo version; boolSilent hides only the
    ''' nothing-to-save and success messages. Each security's saveToFile text, limited by
    ''' boolSelectedOnly, is joined and compressed, then written over the chosen file.
    ''' </summary>
    Public Sub saveToDisk(ByVal boolSilent As Boolean, ByVal boolSelectedOnly As Boolean)
        ' First Save the contents as a text file
        If security Is Nothing Then
            If boolSilent = False Then setlabeltext(lblStatus, "No securities have been defined, there is nothing to save", Color.Orange, Color.White)
            Return
        End If
        If security.Count = 0 Then
            If boolSilent = False Then setlabeltext(lblStatus, "No securities have been defined, there is nothing to save", Color.Orange, Color.White)
            Return
        End If
        If boolDemoVersion = True Then
            setlabeltext(lblStatus, "You cannot save in the demo or evaluation versions", Color.Red, Color.Yellow)
            Return
        End If

        Dim sb As clsSecurity
        Dim cnt As Integer = 0
        Dim sFileContents As String
        Dim sfd As New SaveFileDialog
        With sfd
            .DefaultExt = ".txtvt"
            .Filter = "Valuation Tutor Files (*.txtvt)|*.txtvt|All files|*.*"
            .OverwritePrompt = True
            .Title = "Save Data"
        End With
        ' Cancelling returns before the wait cursor is set.
        If sfd.ShowDialog = DialogResult.Cancel Then Return
        cnt = 0
        Cursor = Cursors.WaitCursor

        Dim dStringBuilder As New StringBuilder
        For Each sb In security.Values
            cnt += 1
            If cnt Mod 500 = 0 Then
                ' Progress is shown every 500 securities, for example 500 of 1000 gives "Processed
                ' 50.00%".
                setlabeltext(lblStatus, "Processed " & FormatNumber(cnt * 100 / security.Count, 2) & "%", Color.DarkGreen, Color.White)
                Application.DoEvents()
            End If
            dStringBuilder.Append(sb.saveToFile(boolSelectedOnly))
        Next

        setlabeltext(lblStatus, "Saving file...", Color.DarkGreen, Color.White)

        ' Only with a debugger attached can the user answer Yes to write plain text; otherwise the
        ' output is always compressed.
        If System.Diagnostics.Debugger.IsAttached Then
            If MsgBox("Do you want to save as text", vbYesNo) = vbNo Then
                sFileContents = Compress(dStringBuilder.ToString)
            Else
                sFileContents = dStringBuilder.ToString
            End If
        Else
            sFileContents = Compress(dStringBuilder.ToString)
        End If

        dStringBuilder = Nothing
        ' The False argument overwrites any existing file instead of appending to it.
        Dim swData As New IO.StreamWriter(sfd.FileName, False)
        swData.Write(sFileContents)
        swData.Close()

        ' Empty the file contents
        sFileContents = ""
        If boolSilent = False Then setlabeltext(lblStatus, "Data set saved in " & sfd.FileName, Color.LightGreen, Color.Black)
        Cursor = Cursors.Arrow

    End Sub


#End Region

#Region "Form Layout"

    Private Sub splitTop_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles splitTop.Resize
        resizeAll()
    End Sub

    ''' <summary>
    ''' Repeats the label layout used in showSelections, stacking both rate trees and the labels
    ''' when tvDisc1 is visible and moving the labels to the top otherwise. It then stretches the
    ''' containers, browsers and grid to their panels with small margins.
    ''' </summary>
    Private Sub resizeAll()
        If tvDisc1.Visible = True Then
            tvDisc1.Left = 0
            tvDisc1.Top = 0
            tvDisc1.Width = SplitContainer1.Panel2.ClientRectangle.Width - 1
            tvDisc2.Top = tvDisc1.Top + tvDisc1.Height + 2
            tvDisc2.Left = tvDisc1.Left
            tvDisc2.Width = tvDisc1.Width
            lblModel.Left = tvDisc1.Left
            lblModel.Top = tvDisc2.Top + tvDisc2.Height + 2
            lblModel.Width = tvDisc1.Width
            lblStatus.Left = tvDisc1.Left
            lblStatus.Top = lblModel.Top + lblModel.Height + 1
            lblStatus.Width = tvDisc1.Width
        Else
            tvDisc1.Width = SplitContainer1.Panel2.ClientRectangle.Width - 1
            lblModel.Left = tvDisc1.Left
            lblModel.Top = 0
            lblModel.Width = tvDisc1.Width
            lblStatus.Left = tvDisc1.Left
            lblStatus.Top = lblModel.Top + lblModel.Height + 1
            lblStatus.Width = tvDisc1.Width
        End If

        ' Display the two textboxes with the datagrideview below
        SplitContainer1.Height = splitTop.Panel1.ClientRectangle.Height - SplitContainer1.Top - 2
        SplitContainer1.Width = splitTop.Panel1.ClientRectangle.Width - SplitContainer1.Left - 2

        browserRight.Top = Panel4.Top + Panel4.Height + 2
        browserRight.Width = splitTextbook.Panel2.ClientRectangle.Width - browserRight.Left - 2
        browserRight.Height = splitTextbook.Panel2.ClientRectangle.Height - browserRight.Top - 2


        With DataGridView1
            .Left = 0
            .Top = Panel3.Top + Panel3.Height + 1
            .Width = splitTextbook.Panel1.ClientRectangle.Width - .Left - 2
            .Height = splitTextbook.Panel1.ClientRectangle.Height - .Top - 2
        End With

        ' Toolbar labels are placed left to right with 3-pixel gaps only when their panel is wider
        ' than 400 pixels.
        If Panel4.Width > 400 Then
            lblHome.Left = 3
            lblBack.Left = lblHome.Left + lblHome.Width + 3
            lblForward.Left = lblBack.Left + lblBack.Width + 3
            lblRefresh.Left = lblForward.Left + lblForward.Width + 3
            lblStop.Left = lblRefresh.Left + lblRefresh.Width + 3
            lblFindRight.Left = lblStop.Left + lblStop.Width + 3
            lblPrint.Left = lblFindRight.Left + lblFindRight.Width + 3
        End If

        If Panel5.Width > 400 Then
            lblTipsBack.Left = 3
            lblTipsFwd.Left = lblTipsBack.Left + lblTipsFwd.Width + 2
            cmbTipsURL.Left = lblTipsFwd.Left + lblTipsFwd.Width + 2
            ' The address box takes the panel width minus six back-label widths and 15 pixels,
            ' capped at 500; a 900-pixel panel with 20-pixel labels gives 765, which is capped to
            ' 500.
            cmbTipsURL.Width = Panel5.Width - (lblTipsBack.Width * 6 + 15)
            If cmbTipsURL.Width > 500 Then cmbTipsURL.Width = 500
            lblTipsRefresh.Left = cmbTipsURL.Left + cmbTipsURL.Width + 2
            lblTipsStop.Left = lblTipsRefresh.Left + lblTipsRefresh.Width + 2
            lblTipsSearch.Left = lblTipsStop.Left + lblTipsStop.Width + 2
            lblFind.Left = lblTipsSearch.Left + lblTipsSearch.Width + 2
            btnNew.Left = lblFind.Left + lblFind.Width + 2
        End If
        browserTips.Top = Panel5.Top + Panel5.Height + 2
        browserTips.Width = splitBottom.Panel2.ClientRectangle.Width - browserTips.Left - 2
        browserTips.Height = splitBottom.Panel2.ClientRectangle.Height - browserTips.Top - 2

    End Sub

#End Region


End Class
