''' <summary>
''' Shows results in a grid inside a support window that stays on top by default and is hidden, not
''' disposed, when the user closes it, so its contents persist between showings. Menu handlers act
''' on DataGrid1: they copy to the clipboard, export to a worksheet in a shared Excel instance, find
''' text, fit columns, freeze the first column, and set opacity and on-top state. The shared
''' boolDemoVersion flag blocks the copy-with-headers commands and the export before they touch the
''' clipboard or Excel.
''' </summary>
Public Class frmSupport

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Hides the form, the same as a title-bar close, so the instance and its grid data survive
        ' the next Show.
        Me.Hide()
    End Sub

    Private Sub CopySelectionCTRLCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectionCTRLCToolStripMenuItem.Click
        If boolDemoVersion Then
            myMsgBox("You cannot copy in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Exits before this line when in demo mode, so the clipboard is left untouched.
        grdCopySelection(DataGrid1)
    End Sub

    Private Sub CopyAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAllToolStripMenuItem.Click
        If boolDemoVersion Then
            myMsgBox("You cannot copy in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Copies every cell, whatever the selection, and always includes the column header text.
        grdCopyAll(DataGrid1, DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText)
    End Sub

    ''' <summary>
    ''' Cancelling a close by the user keeps this instance alive, so its grid contents and option
    ''' settings survive the next Show; closing from the title bar never disposes the form.
    ''' </summary>
    Private Sub frmSupport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' don't close, just make not visible
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Each opacity item only sets Opacity, here 50 percent; 0.75 and 1 give 75 percent and
        ' fully opaque.
        Me.Opacity = 0.5
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Me.Opacity = 0.75
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Me.Opacity = 1
    End Sub

    Private Sub frmSupport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs before the style block, so the colours set below are applied after anything this
        ' call sets.
        initializeDataGridView(DataGrid1, False)

        With DataGrid1
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .BackgroundColor = Color.LightGray
        End With

        ' Starts on top; ToolStripMenuItem1 lets the user turn this off later.
        Me.TopMost = True
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Copies the menu item's Checked state straight into TopMost.
        If ToolStripMenuItem1.Checked Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If
    End Sub

    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet
        Dim eGARRERIA As clsGARRERIAExcel

        If boolDemoVersion Then
            myMsgBox("You cannot export in the demo/evaluation versions", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Only a failure constructing clsGARRERIAExcel, or an error inside the inner handler,
        ' reaches the outer Catch; errors from Excel itself are reported by the inner Catch.
        Try
            eGARRERIA = New clsGARRERIAExcel
            Try
                ' start Excel if it is not running yet
                If myExcel Is Nothing Then myExcel = New Microsoft.Office.Interop.Excel.Application

                ' if there are no workbooks add a new one
                If myExcel.Workbooks.Count = 0 Then myExcel.Workbooks.Add()

                ' The title is passed as both arguments, and the result is cleaned before any
                ' comparison, so the match below uses the cleaned name.
                Dim sheetname As String = excelSheetName(Me.Text, Me.Text)

                ' convert any illegal characters
                sheetname = eGARRERIA.convertSheetName(sheetname)

                ' Only the first workbook is searched; a matching sheet is reused in place rather
                ' than a new one being added.
                For Each ws In myExcel.Workbooks(1).Worksheets
                    If ws.Name = sheetname Then
                        ' Answering No leaves before the wait cursor is set, so the cursor needs
                        ' no reset.
                        If myMsgBox("The sheet " & sheetname & " already exists; do you want to overwrite the data?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

                        Me.Cursor = Cursors.WaitCursor

                        exportDataGridViewToExcel(Me.Text, "", eGARRERIA, myExcel, ws, DataGrid1, True)

                        Me.Cursor = Cursors.Arrow

                        eGARRERIA = Nothing
                        ws = Nothing
                        Exit Sub
                    End If
                Next

                ' if we made it here, the worksheet with the right name was not found
                ws = myExcel.Workbooks(1).Worksheets.Add()

                ws.Name = sheetname

                Me.Cursor = Cursors.WaitCursor

                exportDataGridViewToExcel(Me.Text, "", eGARRERIA, myExcel, ws, DataGrid1, True)
            Catch ex As Exception
                ' Messages containing this code get advice to end cell editing and close dialogs;
                ' all other errors are shown as they are.
                If ex.Message.Contains("80010001") Then
                    myMsgBox("Excel is busy.  Please make sure you are not editing a cell in Excel and that no dialog boxes are open, and try again.  The system error message was: " & ex.Message, MsgBoxStyle.Critical)
                Else
                    myMsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
                End If
                eGARRERIA = Nothing
                ws = Nothing
            End Try
        Catch ex As Exception
            If myMsgBox("Error creating Excel worksheet.  This functionality requires Excel 2007 or later to be installed on your computer and the Excel PIA Interop Libraries from Microsoft. Would you like to go to the Microsoft download site to obtain these libraries?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

            Process.Start("IExplore.exe", "http://www.microsoft.com/downloads/details.aspx?familyid=59DAEBAA-BED4-4282-A28C-B864D8BFA513&displaylang=en")
        End Try

        ' Reached after a new-sheet export, or after either Catch when No was not chosen, and
        ' clears the wait cursor set before the export.
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub AutofitColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutofitColumnsToolStripMenuItem.Click
        ' this will let you autofit all the columns
        DataGrid1.AutoResizeColumns()
        ' it's also possible to set the autosizmode for the column widths, which will adjust when cell data changes, see the documentation for more info
    End Sub

    Private Sub ToolStripTextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyUp
        ' if enter pressed then do a find
        If e.KeyCode = Keys.Enter Then
            Try
                Dim strFindString As String = ToolStripTextBox1.Text

                ' Blank text is ignored, and any exception in the find is swallowed, so a failed
                ' search simply does nothing.
                If strFindString = "" Then Exit Sub

                ' Searches from column 0 to the last column; with five columns the range is 0 to
                ' 4.
                grdFindMiddle(strFindString, DataGrid1, False, 0, DataGrid1.ColumnCount - 1)
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub CopySelectionWithoutHeadersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectionWithoutHeadersToolStripMenuItem.Click
        grdCopySelectionNoHeaders(DataGrid1)
    End Sub

    Private Sub FreezeFirstColumnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreezeFirstColumnToolStripMenuItem.Click
        Try
            ' If the grid has no columns, Columns(0) throws and the empty Catch absorbs it, so
            ' nothing is frozen.
            If FreezeFirstColumnToolStripMenuItem.CheckState = CheckState.Checked Then
                DataGrid1.Columns(0).Frozen = True
            Else
                DataGrid1.Columns(0).Frozen = False
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
