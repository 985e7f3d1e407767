''' <summary>
''' Shows one security's fields in a grid with their dataset value, editable current value,
''' per-share value and the denominator that converts an aggregate figure to a per-share one, and a
''' second tab edits denominator values. setData must run first: it stores the security, builds the
''' field list (taken from the first column of another grid when one with rows is passed), fills
''' both denominator combo boxes and adds the rows. Edits go back into cSec through its indexer or a
''' denominator setter, then recalcPerShareValue runs and the per-share cells are rewritten from
''' getValue, formatted "N4" in serverCultureInfo. Clicking a Denominator cell records rowSelected
''' and opens a context menu whose tool-strip combo applies the chosen denominator to that row.
''' </summary>
Public Class frmDataEdit
    'the form to edit data and field values

    Const cField As String = "Field"
    ''' <summary>
    ''' Each constant is both the header text and the column Name set in setData, and cells are
    ''' looked up by these names, so changing one changes both together.
    ''' </summary>
    Const cDSValue As String = "Dataset Value"
    Const cCValue As String = "Current Value"
    Const cCPSValue As String = "Current Per Share Value"
    Const cDen As String = "Denominator"
    Const cDValue As String = "Denominator Value"

    ''' <summary>
    ''' Field names offered to the grid, from cSec.getFieldList or the first column of the grid
    ''' passed to setData; the context-menu handler only applies a denominator to fields in this
    ''' list.
    ''' </summary>
    Private fList As ArrayList
    ''' <summary>
    ''' Denominator names come from cSec.getDenominatorList; only the keys are used here, to fill
    ''' both combo boxes and to check that a chosen name exists.
    ''' </summary>
    Private dList As Dictionary(Of String, Integer)
    Private cSec As clsSecurity

    ''' <summary>
    ''' Row whose Denominator cell was last left-clicked, or -1 after a left click on another cell;
    ''' read by cbox_selected_index_changed to know which field to change.
    ''' </summary>
    Private rowSelected As Integer

    ''' <summary>
    ''' Last row the mouse hovered over, so the tooltip is only recomputed when the pointer enters a
    ''' new row; -1 when outside the rows.
    ''' </summary>
    Private mouseRow As Integer

    ''' <summary>
    ''' Rebuilds both combo boxes from the security's current denominators; called by setData and
    ''' again after a denominator is added.
    ''' </summary>
    Private Sub setupDenominators()

        'setup denominators
        dList = cSec.getDenominatorList
        ' Detached while the list is cleared and refilled so that setting SelectedIndex below does
        ' not apply a denominator to the row in rowSelected.
        RemoveHandler tsCmbDenom.SelectedIndexChanged, AddressOf cbox_selected_index_changed

        'clear
        Dim dname As String
        tsCmbDenom.Items.Clear()
        cmbDenom.Items.Clear()

        'add
        For Each dname In dList.Keys
            cmbDenom.Items.Add(dname)
            tsCmbDenom.Items.Add(dname)
        Next

        ' Requires at least one denominator, since index 0 is invalid on an empty list; setting
        ' cmbDenom also raises cmbDenom_SelectedIndexChanged, which puts the first denominator's
        ' value in txtDenom.
        cmbDenom.SelectedIndex = 0
        tsCmbDenom.SelectedIndex = 0

        ' AutoSize must be off, or the fixed width of 325 would not hold.
        tsCmbDenom.AutoSize = False
        tsCmbDenom.Width = 325

        AddHandler tsCmbDenom.SelectedIndexChanged, AddressOf cbox_selected_index_changed

        ' When the only denominator is the one named "Default", its value cannot be edited on the
        ' Denominator tab.
        If cmbDenom.Items.Count = 1 And dList.ContainsKey("Default") Then
            txtDenom.ReadOnly = True
            btnDenOK.Enabled = False
        Else
            txtDenom.ReadOnly = False
            btnDenOK.Enabled = True
        End If


    End Sub
    ''' <summary>
    ''' dgO may be Nothing; a grid with no columns or no rows leaves the full field list from
    ''' getFieldList in place.
    ''' </summary>
    Public Sub setData(ByVal cSec1 As clsSecurity, ByVal dgO As DataGridView)

        'setup the fields
        cSec = cSec1
        fList = cSec.getFieldList

        ' if a datagrid is provided, then return fields in that order
        ' only those in both
        Dim j As Integer = 0
        If dgO IsNot Nothing Then
            If dgO.Columns IsNot Nothing AndAlso dgO.ColumnCount > 0 Then
                If dgO.Rows IsNot Nothing AndAlso dgO.RowCount > 0 Then
                    ' The field list becomes the first-column values of dgO, as strings, in dgO's
                    ' row order.
                    fList = New ArrayList
                    For j = 0 To dgO.RowCount - 1
                        fList.Add(myToString(dgO(0, j).Value))
                    Next
                End If
            End If
        Else
            fList = cSec.getFieldList
        End If

        'setup denominators
        setupDenominators()

        'setup the data grid columns
        With dgFSA.Columns
            Dim c As DataGridViewTextBoxColumn
            ' Clearing the columns also removes existing rows, so setData can be called again for
            ' another security and the row counter below starts at 0.
            .Clear()

            'setup columns
            c = New DataGridViewTextBoxColumn
            c.HeaderText = cField
            c.Name = c.HeaderText
            c.ReadOnly = True
            ' Frozen keeps the field names visible while the other columns scroll sideways.
            c.Frozen = True
            .Add(c)

            c = New DataGridViewTextBoxColumn
            c.HeaderText = cCValue
            c.Name = c.HeaderText
            ' Current Value is the only editable column, which dgFSA_CellEndEdit relies on when it
            ' always reads that column.
            c.ReadOnly = False
            .Add(c)

            c = New DataGridViewTextBoxColumn
            c.HeaderText = cCPSValue
            c.Name = c.HeaderText
            c.ReadOnly = True
            .Add(c)

            c = New DataGridViewTextBoxColumn
            c.HeaderText = cDen
            c.Name = c.HeaderText
            c.ReadOnly = True
            .Add(c)

            c = New DataGridViewTextBoxColumn
            c.HeaderText = cDValue
            c.Name = c.HeaderText
            c.ReadOnly = True
            .Add(c)

            c = New DataGridViewTextBoxColumn
            c.HeaderText = cDSValue
            c.Name = c.HeaderText
            c.ReadOnly = True
            c.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Add(c)


            ' Centres every header, including those added above without an explicit alignment.
            For Each col In dgFSA.Columns
                col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next
        End With

        Dim i As Integer = 0

        'add all the default fields
        For Each f In fList
            If cSec.itemType(f) = 1 Then
                addEditItem(f, i)
                i += 1
            End If
        Next

        For Each f In fList
            If cSec.itemType(f) = 2 Then
                addEditItem(f, i)
                i += 1
            End If
        Next

        dgFSA.AutoResizeColumns()


    End Sub
    ''' <summary>
    ''' Appends a row and fills it; i must be the index of that new row, which holds because setData
    ''' counts rows from 0 in the order it adds them.
    ''' </summary>
    Private Sub addEditItem(ByVal strField As String, ByVal i As Integer)
        'convenience method to add an edit item
        dgFSA.Rows.Add()
        dgFSA(cField, i).Value = strField
        ' Colours mark the read-only field column and the editable Current Value column.
        dgFSA(cField, i).Style.BackColor = Color.LightCyan

        ' the dataset value
        dgFSA(cDSValue, i).Value = cSec.getBaseValue(strField).ToString("N4", serverCultureInfo)

        'the current value
        dgFSA(cCValue, i).Value = cSec.getRawValue(strField).ToString("N4", serverCultureInfo)
        dgFSA(cCValue, i).Style.BackColor = Color.Coral

        ' a new column for the current per share value
        dgFSA(cCPSValue, i).Value = cSec.getValue(strField).ToString("N4", serverCultureInfo)

        ' the default denominator
        writeDenom(i, cSec.getDefDenomName(strField))
        ' Only fields with a raw value, converted through a denominator, show a Denominator Value;
        ' other rows leave it blank.
        If cSec.hasRawValue(strField) Then
            dgFSA(cDValue, i).Value = cSec.getDefDenomValue(strField).ToString("N4", serverCultureInfo)
        Else
            dgFSA(cDValue, i).Value = ""
        End If

    End Sub
    ''' <summary>
    ''' A missing name or "default" in any letter case shows a blank white cell; any other name is
    ''' shown on a cornsilk background so changed denominators stand out.
    ''' </summary>
    Private Sub writeDenom(ByVal iRow As Integer, ByVal sDenom As String)
        If sDenom Is Nothing OrElse sDenom.ToLower = "default" Then
            dgFSA(cDen, iRow).Value = ""
            dgFSA(cDen, iRow).Style.BackColor = Color.White
        Else
            dgFSA(cDen, iRow).Value = sDenom
            dgFSA(cDen, iRow).Style.BackColor = Color.Cornsilk
        End If
    End Sub
    ''' <summary>
    ''' Disabling added rows keeps the row count equal to the field count, so loops over Rows.Count
    ''' only ever see field rows.
    ''' </summary>
    Private Sub frmDataEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'set the default values
        With Me.dgFSA
            .AllowUserToAddRows = False
            .AllowUserToResizeRows = True
            .AllowUserToDeleteRows = False

            .BackgroundColor = Color.LightYellow

            .RowHeadersVisible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            .ScrollBars = ScrollBars.Both

            .RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowsDefaultCellStyle.WrapMode = DataGridViewTriState.False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells
            .AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders)
        End With

        ' set the label
        Dim s As String = "Some fields, such as Sales or Assets, are usually aggregate levels. Others, such as Dividend Per Share or Earnings Per Share are reported on a per-share basis.  You can choose how to convert"
        s &= " aggregate fields to a per share level by choosing a denominator.  The GARRERIA Datasets specify a default denominator, usually the number of share outstanding.  In this"
        s &= " tab, you can change the values of the denominatros, add your own denominator, and also use a"
        s &= " particular denominator to scale all the aggregate fields."
        Me.Label2.Text = s

        ' set the label
        s = "To change a value, double click a cell in the Current Value column, type in a new value and hit Enter.  The per-share value is calculated automatically as needed." & Environment.NewLine
        s &= "You can change the denominator by which an aggregate value (such as Sales) is converted to a per share value by clicking on the cell in "
        s &= " the Denominator column. To change the value of a denominator, click on the Denominators tab."
        Me.Label4.Text = s


    End Sub

    ''' <summary>
    ''' Hiding rather than closing keeps the form and its data available to be shown again.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Stretches the grid to fill TabPage1, leaving a 10 pixel margin on the right and bottom.
    ''' </summary>
    Private Sub frmDataEdit_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.dgFSA.Width = Me.TabPage1.Width - Me.dgFSA.Left - 10
        Me.dgFSA.Height = Me.TabPage1.Height - Me.dgFSA.Top - 10

    End Sub

    ''' <summary>
    ''' The row comes from CurrentCell, and the Current Value cell is always read. If the text
    ''' parses as a Single, e.g. "1500", it is stored in cSec and the per-share value recomputed; if
    ''' not, cSec is unchanged and the per-share cell just shows its existing value.
    ''' </summary>
    Private Sub dgFSA_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFSA.CellEndEdit

        ' if you edited the current value
        Dim item As String = dgFSA.Item(cField, dgFSA.CurrentCell.RowIndex).Value
        Dim i As Integer = dgFSA.CurrentCell.RowIndex()
        Dim tempnum As Single
        If Single.TryParse(dgFSA.Item(cCValue, i).Value.ToString, tempnum) Then
            cSec(item) = tempnum
            cSec.recalcPerShareValue(item)
        End If
        dgFSA.Item(cCPSValue, i).Value = cSec.getValue(item).ToString("N4", serverCultureInfo)

        Exit Sub

    End Sub
    ''' <summary>
    ''' Runs when an item is picked in the context menu's combo box. It changes nothing unless
    ''' rowSelected is a valid row, the name is a known denominator and the field is in fList and
    ''' needs a raw value; then it stores the denominator, shows its value and name, and recomputes
    ''' the per-share value.
    ''' </summary>
    Private Sub cbox_selected_index_changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sDenName As String

        'get the selected denominator name
        If rowSelected >= 0 And rowSelected < dgFSA.Rows.Count Then
            Dim sFld As String = dgFSA.Item(cField, rowSelected).Value
            sDenName = CType(sender, ToolStripComboBox).Text
            If dList.ContainsKey(sDenName) Then
                If sFld <> "" AndAlso fList.Contains(sFld) Then
                    If cSec.needsRawValue(sFld) Then
                        cSec.setDefaultDenominator(sFld, sDenName)
                        ' set the denomiantor value
                        dgFSA.Item(cDValue, rowSelected).Value = cSec.getDenominatorValue(sDenName).ToString("N4", serverCultureInfo)
                        writeDenom(rowSelected, cSec.getDefDenomName(sFld))
                        ' recalc and set the new per share value
                        cSec.recalcPerShareValue(sFld)
                        dgFSA.Item(cCPSValue, rowSelected).Value = cSec.getValue(sFld).ToString("N4", serverCultureInfo)
                    End If
                End If
            End If

        End If
        ' close the cell and datagrid
        SendKeys.Send("{ESC}")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Loads the chosen denominator's value into txtDenom so btnDenOK_Click can change it.
    ''' </summary>
    Private Sub cmbDenom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDenom.SelectedIndexChanged
        ' when a denominator is chosen in the combobox on the Denominator tab, display the value of the denominator for editing
        Dim sDenName As String

        'get the selected denominator name
        sDenName = CType(sender, ComboBox).Text
        If dList.ContainsKey(sDenName) Then
            txtDenom.Text = cSec.getDenominatorValue(sDenName).ToString("N4", serverCultureInfo)
        End If

        Exit Sub
    End Sub

    ''' <summary>
    ''' Refreshes the Denominator Value column after a denominator's value changes; per-share values
    ''' are handled separately by recalcPerShare.
    ''' </summary>
    Private Sub resetDenominators()
        ' whenever we modify a denominator on the denominator tab,
        ' recalc the denominator in the value tab

        Dim sFld As String
        For i = 0 To dgFSA.Rows.Count - 1
            sFld = dgFSA.Item(cField, i).Value
            If cSec.hasRawValue(sFld) Then
                ' set the denomiantor value
                Dim sDenName As String
                ' The Denominator cell is blank for default denominators, so when its text is not
                ' a known name the field's default denominator name from cSec is used.
                If dList.ContainsKey(dgFSA.Item(cDen, i).Value.ToString) Then
                    sDenName = dgFSA.Item(cDen, i).Value.ToString
                Else
                    sDenName = cSec.getDefDenomName(sFld)
                End If

                dgFSA.Item(cDValue, i).Value = cSec.getDenominatorValue(sDenName).ToString("N4", serverCultureInfo)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Values that do not parse, or are zero or negative, are refused with a message. Otherwise the
    ''' value is stored first, then the Denominator Value column is refreshed and the per-share
    ''' values recomputed, so both read the new value.
    ''' </summary>
    Private Sub btnDenOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDenOK.Click
        ' assign the new value to the selected denominator on the denominator tab

        Dim tempnum As Single
        If Single.TryParse(txtDenom.Text, tempnum) Then
            If tempnum <= 0 Then
                myMsgBox("The value must be positive")
                Exit Sub
            End If
            cSec.setDenominatorValue(cmbDenom.Text, tempnum)
            resetDenominators()
            recalcPerShare()
        Else
            myMsgBox("The entry must be a positive number")
        End If

        Exit Sub


    End Sub

    ''' <summary>
    ''' Each row with a raw value gets the denominator chosen on the Denominator tab; per-share
    ''' values are recomputed once, after all rows are set.
    ''' </summary>
    Private Sub btnUseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseAll.Click
        ' set all the values to the use the denominator
        ' chosen in the set denominaor. Recalc all values

        Dim sFld As String
        For i = 0 To dgFSA.Rows.Count - 1
            sFld = dgFSA.Item(cField, i).Value
            If cSec.hasRawValue(sFld) Then
                ' set the denomiantor value
                cSec.setDefaultDenominator(sFld, cmbDenom.Text)
                dgFSA.Item(cDValue, i).Value = cSec.getDenominatorValue(cmbDenom.Text).ToString("N4", serverCultureInfo)
                writeDenom(i, cSec.getDefDenomName(sFld))
            End If
        Next
        recalcPerShare()
        Exit Sub


    End Sub
    ''' <summary>
    ''' Only rows with a raw value are recomputed; the other fields are already per share and have
    ''' no denominator.
    ''' </summary>
    Private Sub recalcPerShare()
        ' recalculates the per share value for each item 

        Dim sfld As String
        For i = 0 To dgFSA.Rows.Count - 1
            sfld = dgFSA.Item(cField, i).Value
            If cSec.hasRawValue(sfld) Then
                cSec.recalcPerShareValue(sfld)
                dgFSA.Item(cCPSValue, i).Value = cSec.getValue(sfld).ToString("N4", serverCultureInfo)
            End If
        Next


    End Sub
    ''' <summary>
    ''' Selects the Field and Current Value cells of every row and copies them, giving the
    ''' two-column, tab-separated text the paste command below expects.
    ''' </summary>
    Private Sub CopyFieldsAndCurrentValuesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyFieldsAndCurrentValuesToolStripMenuItem.Click

        dgFSA.ClearSelection()
        For i = 0 To dgFSA.Rows.Count - 1
            dgFSA.Item(cField, i).Selected = True
            dgFSA.Item(cCValue, i).Selected = True
        Next

        datagridCtrlC(Me.dgFSA)

        Exit Sub

    End Sub
    ''' <summary>
    ''' Clipboard text is split into lines on the newline, and each line into items on tabs. Only
    ''' the first line is checked for exactly two items; later lines with a blank or missing item
    ''' are skipped, and any extra items are ignored. Example: "Sales&lt;tab&gt;1200" sets the Sales
    ''' row to 1200.
    ''' </summary>
    Private Sub PasteFieldsAndCurrentValuesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteFieldsAndCurrentValuesToolStripMenuItem.Click

        Dim s As String = Clipboard.GetText()
        Dim rows() As String = Split(s, Environment.NewLine)
        Dim r As Integer
        Dim cols() As String

        Dim colMax As Integer

        r = rows.GetUpperBound(0)
        cols = Split(rows(0), vbTab)

        colMax = cols.GetUpperBound(0)
        If colMax <> 1 Then
            myMsgBox("Each row you paste must consist of exactly two items, the field name and the current value")
            Exit Sub
        End If

        Dim row As Integer
        For row = 0 To r
            cols = Split(rows(row), vbTab)
            'Process one row of information, reading each column.
            If garreriaCommon.myToString(cols(0)).Trim <> "" AndAlso cols.GetUpperBound(0) >= 1 AndAlso garreriaCommon.myToString(cols(1)).Trim <> "" Then
                With dgFSA
                    Dim gridRow As Integer
                    For gridRow = 0 To .RowCount - 1
                        ' Every grid row whose field name equals the pasted name is updated. The
                        ' typed text is always shown, but cSec is only changed when it is numeric.
                        If .Item(cField, gridRow).Value = cols(0) Then
                            .Item(cCValue, gridRow).Value = cols(1)
                            If IsNumeric(cols(1)) Then cSec(cols(0)) = CSng(cols(1))
                            cSec.recalcPerShareValue(cols(0))
                            .Item(cCPSValue, gridRow).Value = cSec.getValue(cols(0)).ToString("N4", serverCultureInfo)
                        End If
                    Next
                End With
            End If
        Next

        ' Recomputes every row once more after all pasted values are stored.
        recalcPerShare()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Resetting mouseRow makes the tooltip refresh again if the pointer comes back to the same
    ''' row.
    ''' </summary>
    Private Sub dgFSA_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgFSA.MouseLeave
        mouseRow = -1
        ToolTip1.SetToolTip(dgFSA, "")
    End Sub

    Private Sub dgFSA_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFSA.MouseMove

        ' Because the tooltip only changes when the row changes, moving across columns within one
        ' row keeps the first tooltip shown for that row.
        If dgFSA.HitTest(e.X, e.Y).RowIndex > -1 Then
            If dgFSA.HitTest(e.X, e.Y).RowIndex <> mouseRow Then
                mouseRow = dgFSA.HitTest(e.X, e.Y).RowIndex

                Dim downClick As DataGridView.HitTestInfo = dgFSA.HitTest(e.X, e.Y)
                ' The denominator hint appears only for fields with a raw value, which are the
                ' only rows where a click opens the menu.
                If dgFSA.Columns(downClick.ColumnIndex).HeaderText = cDen Then
                    Dim f As String = Me.dgFSA(cField, Me.dgFSA.HitTest(e.X, e.Y).RowIndex).Value
                    If f IsNot Nothing AndAlso cSec.hasRawValue(f) Then
                        ToolTip1.SetToolTip(dgFSA, "Click to change the denominator")
                    End If
                ElseIf dgFSA.Columns(downClick.ColumnIndex).HeaderText = cCValue Then
                    ToolTip1.SetToolTip(dgFSA, "Double click the number to edit it")
                Else
                    ToolTip1.SetToolTip(dgFSA, "")
                End If

            End If
        Else
            mouseRow = -1
            ToolTip1.SetToolTip(Me.dgFSA, "")
        End If
    End Sub
    ''' <summary>
    ''' Only a left click on a cell acts. A Denominator cell of a field with a raw value opens the
    ''' denominator menu for that row; clicking any other cell clears rowSelected. A Denominator
    ''' cell of a field without a raw value leaves rowSelected as it was.
    ''' </summary>
    Private Sub dgFSA_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFSA.MouseUp

        Dim downClick As DataGridView.HitTestInfo = dgFSA.HitTest(e.X, e.Y)
        If downClick.Type = DataGridViewHitTestType.Cell AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            downClick = dgFSA.HitTest(e.X, e.Y)
            If downClick.Type = DataGridViewHitTestType.Cell And dgFSA.Columns(downClick.ColumnIndex).HeaderText = cDen Then
                ' Column 0 is the Field column, as it is added first in setData.
                Dim f As String = Me.dgFSA(0, downClick.RowIndex).Value
                If Not cSec.hasRawValue(f) Then Exit Sub
                ' Cleared without applying, so picking the same denominator as last time still
                ' raises SelectedIndexChanged.
                RemoveHandler tsCmbDenom.SelectedIndexChanged, AddressOf cbox_selected_index_changed
                ' The handler is detached around this reset so clearing the selection does not
                ' itself call cbox_selected_index_changed and apply a denominator to the
                ' previously selected row.
                tsCmbDenom.SelectedIndex = -1
                AddHandler tsCmbDenom.SelectedIndexChanged, AddressOf cbox_selected_index_changed
                Me.ContextMenuStrip1.Show(Me.dgFSA, New Point(e.X, e.Y))
                ' Set after Show, which is still in time, since the handler reads rowSelected only
                ' later, once the user picks an item.
                rowSelected = downClick.RowIndex
            Else
                rowSelected = -1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Hides rather than closes, like btnOK, so the form can be shown again.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Every row, including per-share fields, gets its base value back, then its per-share value is
    ''' recomputed; both value columns are rewritten, while denominators stay as they are.
    ''' </summary>
    Private Sub btnResetDataset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetDataset.Click
        ' restores the default values in the base dataset

        Dim sfld As String
        For i = 0 To dgFSA.Rows.Count - 1

            sfld = dgFSA.Item(cField, i).Value
            ' restore the base value
            cSec.restoreBaseValue(sfld)
            cSec.recalcPerShareValue(sfld)
            ' set the current value
            dgFSA.Item(cCValue, i).Value = cSec.getRawValue(sfld).ToString("N4", serverCultureInfo)
            ' set the per share value
            dgFSA.Item(cCPSValue, i).Value = cSec.getValue(sfld).ToString("N4", serverCultureInfo)
        Next


    End Sub

    ''' <summary>
    ''' Every row gets its dataset denominator back, then its per-share value, denominator value and
    ''' denominator name are redrawn.
    ''' </summary>
    Private Sub btnDatasetDenom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatasetDenom.Click

        Dim sfld As String
        For i = 0 To dgFSA.Rows.Count - 1

            sfld = dgFSA.Item(cField, i).Value
            ' restore the base denominator
            cSec.restoreBaseDenom(sfld)
            cSec.recalcPerShareValue(sfld)
            ' set the per share value
            dgFSA.Item(cCPSValue, i).Value = cSec.getValue(sfld).ToString("N4", serverCultureInfo)
            ' set the denomiantor value
            dgFSA.Item(cDValue, i).Value = cSec.getDefDenomValue(sfld).ToString("N4", serverCultureInfo)
            writeDenom(i, cSec.getDefDenomName(sfld))

        Next


    End Sub

    ''' <summary>
    ''' Adds a denominator with a fixed name and value 1, then rebuilds both combo boxes so it can
    ''' be chosen and edited; the rebuild also resets both selections to the first denominator.
    ''' </summary>
    Private Sub btnAddDenon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDenon.Click
        cSec.addDenominator("My Number of Shares", 1)
        setupDenominators()
    End Sub

    ''' <summary>
    ''' Resizes the columns to fit what is currently in them.
    ''' </summary>
    Private Sub AutofitColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutofitColumnsToolStripMenuItem.Click
        Me.dgFSA.AutoResizeColumns()
    End Sub
End Class
