' Lets the user build per-ticker sets of web links, browse them in a tree and open them in the
' embedded browser. The ticker dictionary myTickers, the filing-type texts in filingTypes, the
' ticker rules and the security list are variables declared outside this class, so every window
' opened through btnNew reads and changes the same data. btnOK or the open-file menu create
' tickers: each ticker's filing-type text is expanded line by line into web links, and the ticker
' is stored in myTickers. Ticker lists are saved to and loaded from text files with one
' name=type=value line per entry. Panel2 holds an editor for a single ticker-type value and takes
' the place of SplitContainer1 while it is in use; btnAdvanced shows it and btnTickerOK hides it.
Imports tvm = solbeRio.modValuation

Public Class frmSupportLinks

    '***Form Load***'
    Private Sub frmSupportLinks_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The link view starts visible and the single-ticker editor starts hidden.
        Me.Panel2.Visible = False : Me.SplitContainer1.Visible = True
        Me.lblStatus.Text = ""
        Me.TopMost = True
        Me.wbTips.Navigate("http://www.sec.gov/edgar/searchedgar/companysearch.html")
        ' The tree pane gets 15% of the splitter's width, so a width of 800 gives a distance of
        ' 120.
        Me.SplitContainer1.SplitterDistance = CInt(Me.SplitContainer1.Width * 0.15)

        Me.cmbFilingType.Items.Clear()
        ' Index 0 is a placeholder, and btnOK treats SelectedIndex 0 as "no filing type chosen",
        ' so this item must stay first.
        Me.cmbFilingType.Items.Add("Filing Type")

        'fill in filing types if new window has been opened
        If contentFilingType = "" Then
            ' When contentFilingType is empty, modValuation fills the combo and loads the ticker
            ' rules. Otherwise the keys of the already loaded filingTypes dictionary are reused.
            tvm.setLinkFiles(Me.cmbFilingType)
            tvm.setTickerRules()
        ElseIf filingTypes IsNot Nothing AndAlso filingTypes.Count > 0 Then
            For Each ftype As String In filingTypes.Keys
                Me.cmbFilingType.Items.Add(ftype)
            Next
        End If

        Me.cmbFilingType.SelectedIndex = 0

        'fill in tickers if new window has been opened
        If Not myTickers Is Nothing AndAlso myTickers.Count > 0 Then Me.updateTickers()

        'set ticker types
        Me.cmbTickerTypes.Items.Clear()

        ' A rule becomes a ticker type only if it contains "ticker" in any case and no "#". For
        ' example "Yahoo Ticker" is kept and "#Yahoo Ticker" is skipped.
        If Not tickerRules Is Nothing AndAlso tickerRules.Count > 0 Then
            For Each tr As String In tickerRules
                If Not tr.Contains("#") And tr.ToLower.Contains("ticker") Then Me.cmbTickerTypes.Items.Add(tr)
            Next
        Else
            Me.cmbTickerTypes.Items.Add("Yahoo Ticker")
        End If
        Me.cmbTickerTypes.SelectedIndex = 0

    End Sub

    '***Always visible toggle***'
    Private Sub AlwaysVisibleToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AlwaysVisibleToolStripMenuItem.Click
        ' The menu item's check state is copied into TopMost, even though Load sets TopMost to
        ' True on its own.
        If Me.AlwaysVisibleToolStripMenuItem.CheckState = CheckState.Checked Then
            Me.TopMost = True
        Else
            Me.TopMost = False
        End If

    End Sub

    '***Resizing panels***'
    Private Sub resizeAll()

        ' Lays the controls out top to bottom: Panel5, then Panel1 with a 1 px gap, then
        ' SplitContainer1 filling the rest. Panel2 is pinned to SplitContainer1's corner so the
        ' two views sit in the same place.
        With Me.Panel1
            .Top = Me.Panel5.Top + Me.Panel5.Height + 1
            .Left = 0
            .Width = Me.ClientRectangle.Width - 2
        End With

        With Me.SplitContainer1
            .Top = Me.Panel1.Top + Me.Panel1.Height + 1
            .Left = 0
            .Width = Me.ClientRectangle.Width - 2
            ' This fills down to 2 px above the bottom edge; for example, a client height of 600
            ' and a Top of 80 give a height of 518.
            .Height = Me.ClientRectangle.Height - .Top - 2
        End With

        With Me.Panel2
            .Top = Me.SplitContainer1.Top : .Left = Me.SplitContainer1.Left
        End With

    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        Me.resizeAll()
    End Sub

    ''' <summary>
    ''' Lists the names of selected securities without clearing the combo first, so it is meant for
    ''' a fresh window, as btnNew does. Selecting index 0 raises cmbSecurity_SelectedIndexChanged,
    ''' which fills the tree.
    ''' </summary>
    Sub setSecurityList()

        For Each mySecurity As clsSecurity In security.Values
            If mySecurity.stockSelected Then Me.cmbSecurity.Items.Add(mySecurity.secName)
        Next

        If Me.cmbSecurity.Items.Count > 0 Then
            autoSizeComboBox(Me.cmbSecurity)
            Me.cmbSecurity.SelectedIndex = 0
        End If

    End Sub

    Private Sub cmbSecurity_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSecurity.SelectedIndexChanged
        If security.ContainsKey(Me.cmbSecurity.Text) Then security(Me.cmbSecurity.Text).setLinks(Me.tvSupport)
        Me.lblStatus.Text = ""
        Me.lblStatus.BackColor = Me.Panel1.BackColor
    End Sub

    ''' <summary>
    ''' Checks that a ticker is typed and a filing type is chosen, then builds a new security named
    ''' after the typed text.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Me.lblStatus.Text = "" : Me.lblStatus.BackColor = Me.Panel1.BackColor
        If Me.cmbTicker.Text = "" Then setlabeltext(lblStatus, "Please enter a ticker", Color.Red, Color.Yellow) : Exit Sub
        If Me.cmbFilingType.SelectedIndex = 0 Then setlabeltext(lblStatus, "Please select a filing type", Color.Red, Color.Yellow) : Exit Sub

        Dim tickerSec As New clsSecurity
        tickerSec.secName = Me.cmbTicker.Text

        'set ticker types
        For Each tt As String In tickerSec.tickerTypes
            ' Every ticker type gets the same typed text; for example, typing "ACME" sets all
            ' types to "ACME". Individual types can then be changed in the Panel2 editor.
            tickerSec.setTicker(tt, Me.cmbTicker.Text)
        Next

        'get filing types
        tickerSec.filingType = Me.cmbFilingType.Text

        'Get weblink files
        Dim fileLines() As String = Split(filingTypes(Me.cmbFilingType.Text), Environment.NewLine)
        If fileLines.Count = 0 Then Exit Sub

        For i As Integer = 0 To fileLines.GetUpperBound(0)
            tickerSec.setWebLink(fileLines(i).Split("="))
        Next

        If myTickers Is Nothing Then myTickers = New Dictionary(Of String, clsSecurity)
        ' If the name already exists, the newly built security is discarded, and the existing
        ' entry's links are the ones shown below.
        If Not myTickers.ContainsKey(tickerSec.secName) Then myTickers.Add(tickerSec.secName, tickerSec)

        updateLinkWindows()

        myTickers(Me.cmbTicker.Text).setLinks(Me.tvSupport)

    End Sub

    ''' <summary>
    ''' Rebuilds the ticker combo from the dictionary keys, leaving it empty when there are no
    ''' tickers.
    ''' </summary>
    Sub updateTickers()
        Me.cmbTicker.Items.Clear()
        If Not myTickers Is Nothing Then
            If myTickers.Count = 0 Then Exit Sub
            For Each mtickers As String In myTickers.Keys
                Me.cmbTicker.Items.Add(mtickers)
            Next
        End If
    End Sub

    Private Sub tvSupport_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvSupport.AfterSelect
        ' A node's Tag holds the URL to open; nodes with an empty tag do not navigate.
        If Not Me.tvSupport.SelectedNode Is Nothing Then If Me.tvSupport.SelectedNode.Tag <> "" Then Me.wbTips.Navigate(Me.tvSupport.SelectedNode.Tag)
    End Sub

    Private Sub lblTipsBack_Click(sender As System.Object, e As System.EventArgs) Handles lblTipsBack.Click
        Me.wbTips.GoBack()
    End Sub

    Private Sub lblTipsForward_Click(sender As System.Object, e As System.EventArgs) Handles lblTipsFwd.Click
        Me.wbTips.GoForward()
    End Sub

    Private Sub lblTipsRefresh_Click(sender As System.Object, e As System.EventArgs) Handles lblTipsRefresh.Click
        Me.wbTips.Refresh()
    End Sub

    Private Sub lblTipsStop_Click(sender As System.Object, e As System.EventArgs) Handles lblTipsStop.Click
        Me.wbTips.Stop()
    End Sub

    Private Sub lblTipsSearch_Click(sender As System.Object, e As System.EventArgs) Handles lblTipsSearch.Click
        Me.wbTips.Navigate("http://www.google.com")
    End Sub

    Private Sub cmbTipsURL_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cmbTipsURL.KeyUp
        ' On Enter, navigateBrowser receives the browser and the address combo.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then navigateBrowser(Me.wbTips, Me.cmbTipsURL)
    End Sub

    Private Sub cmbTicker_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTicker.SelectedIndexChanged
        Me.tickerSelected()
    End Sub

    ''' <summary>
    ''' Shows the chosen ticker's links and copies its stored filing type into the combo. If that
    ''' filing type is not among the combo items, the selection is cleared to -1.
    ''' </summary>
    Private Sub tickerSelected()
        If myTickers Is Nothing Then Exit Sub
        If myTickers.ContainsKey(Me.cmbTicker.Text) Then myTickers(Me.cmbTicker.Text).setLinks(Me.tvSupport)

        'set filing type
        If myTickers.ContainsKey(Me.cmbTicker.Text) Then
            If Me.cmbFilingType.Items.Contains(myTickers(Me.cmbTicker.Text).filingType) Then
                Me.cmbFilingType.SelectedItem = myTickers(Me.cmbTicker.Text).filingType
            Else
                Me.cmbFilingType.SelectedIndex = -1
            End If
        End If

        Me.lblStatus.Text = ""
        Me.lblStatus.BackColor = Me.Panel1.BackColor

    End Sub

    Private Sub OpenSavedListOfTickersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OpenSavedListOfTickersToolStripMenuItem.Click

        Dim myODialog As New OpenFileDialog

        With myODialog

            .DefaultExt = ".txt"
            .Filter = "Text files (*.txt)|*.txt|All files|*.*"
            .Title = "Open File"
            .FileName = ""

        End With

        ' The dialog's own file-existence check applies before the file is read.
        If myODialog.ShowDialog = DialogResult.Cancel Then Exit Sub

        Dim aFileReader As System.IO.TextReader
        aFileReader = System.IO.File.OpenText(myODialog.FileName)
        Dim fileText As String = aFileReader.ReadToEnd()
        aFileReader.Close()

        ' Expects lines of the form name=type=value, as written by the save menu, e.g. "ACME=Yahoo
        ' Ticker=ACM" and "ACME=Filing Type=Annual".
        Dim readLines() As String = Split(fileText, Environment.NewLine)

        Dim countLines As Integer = readLines.GetUpperBound(0)
        Dim i As Integer
        Dim fields() As String

        Dim aSecurity As clsSecurity

        ' The previous ticker list is replaced as soon as a file is chosen, even if none of its
        ' lines are valid.
        myTickers = New Dictionary(Of String, clsSecurity)

        For i = 0 To countLines

            fields = readLines(i).Split("=")
            ' Needs at least three fields; anything after the third "=" is dropped, so a value
            ' that itself contains "=" is cut short.
            If fields.GetUpperBound(0) >= 2 Then

                ' Lines with the same name add to one security, so one name can carry several
                ' ticker types plus a filing type.
                If myTickers.ContainsKey(fields(0)) Then
                    aSecurity = myTickers(fields(0))
                Else
                    aSecurity = New clsSecurity
                    aSecurity.secName = fields(0)
                    myTickers.Add(aSecurity.secName, aSecurity)
                End If

                ' "Filing Type" is a pseudo-type stored in filingType; it is applied only to the
                ' filing type, not to a ticker.
                If aSecurity.hasTickerType(fields(1)) Then aSecurity.setTicker(fields(1), fields(2))
                If fields(1) = "Filing Type" Then aSecurity.filingType = fields(2)

            End If

        Next

        Dim lines() As String
        Dim j As Integer
        For Each aSecurity In myTickers.Values

            ' Securities with no filing type, or one missing from filingTypes, keep their tickers
            ' but get no links.
            If aSecurity.filingType Is Nothing OrElse Not filingTypes.ContainsKey(aSecurity.filingType) Then Continue For
            lines = Split(filingTypes(aSecurity.filingType), Environment.NewLine)
            For j = 0 To lines.GetUpperBound(0)
                aSecurity.setWebLink(Split(lines(j), "="))
            Next

        Next

        updateLinkWindows()
        setlabeltext(lblStatus, "Tickers read in", Color.LightGreen, Color.Black)

    End Sub

    Private Sub SaveListOfTickersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveListOfTickersToolStripMenuItem.Click

        ' A dictionary that exists but is empty passes this check and produces an empty file.
        If myTickers Is Nothing Then setlabeltext(Me.lblStatus, "No tickers have been defined, there is nothing to save", Color.Red, Color.White) : Exit Sub

        Dim MySDialog As New SaveFileDialog

        With MySDialog
            .DefaultExt = ".txt"
            .Filter = "Text files (*.txt)|*.txt|All files|*.*"
            .OverwritePrompt = True
            .Title = "Save Tickers"
        End With

        If MySDialog.ShowDialog = DialogResult.Cancel Then Exit Sub

        ' False means an existing file is overwritten rather than appended to.
        Dim sWriter As New System.IO.StreamWriter(MySDialog.FileName, False)

        Dim strTicker As String

        For Each sec As clsSecurity In myTickers.Values

            For Each strTicker In sec.tickerTypes
                sWriter.WriteLine(sec.secName & "=" & strTicker & "=" & sec.getTicker(strTicker))
            Next

            ' A missing filing type is written as an empty value. On reload "ACME=Filing Type="
            ' still has three fields, sets filingType to "" and is then skipped when links are
            ' built.
            sWriter.WriteLine(sec.secName & "=" & "Filing Type" & "=" & sec.filingType)

        Next

        sWriter.Close()

        setlabeltext(Me.lblStatus, "Tickers saved", Color.LightGreen, Color.Black)

    End Sub

    Private Sub btnNew_Click(sender As System.Object, e As System.EventArgs) Handles btnNew.Click
        ' The new window shares all the outside state. setSecurityList runs before Show, so its
        ' security list is filled before Load runs.
        Dim aWindow As New frmSupportLinks
        aWindow.setSecurityList()
        aWindow.Show()
        ' Each opened window is kept in myInfoWindows.
        If myInfoWindows Is Nothing Then myInfoWindows = New List(Of frmSupportLinks)
        myInfoWindows.Add(aWindow)
    End Sub

    Private Sub DeleteTickerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteTickerToolStripMenuItem.Click

        If Me.cmbTicker.Text = "" Then Exit Sub
        If myTickers Is Nothing OrElse Not myTickers.ContainsKey(Me.cmbTicker.Text) Then
            myMsgBox("The ticker " & Me.cmbTicker.Text & " has not been added yet")
            Me.lblStatus.Text = ""
            Me.lblStatus.BackColor = Me.Panel1.BackColor
            Exit Sub
        End If

        ' Deletion needs an explicit Yes; the entry is removed from the shared dictionary, not
        ' just from this combo.
        If myMsgBox("Are you sure you want to delete the ticker : " & Me.cmbTicker.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then _
        Exit Sub
        myTickers.Remove(Me.cmbTicker.Text)
        updateLinkWindows()
        Me.cmbTicker.Text = ""

        Me.lblStatus.Text = ""
        Me.lblStatus.BackColor = Me.Panel1.BackColor

    End Sub

    Private Sub btnAdvanced_Click(sender As System.Object, e As System.EventArgs) Handles btnAdvanced.Click

        Me.lblStatus.Text = "" : Me.lblStatus.BackColor = Me.Panel1.BackColor

        If Me.cmbTicker.Text = "" Then setlabeltext(Me.lblStatus, "Please enter a ticker", Color.Navy, Color.White) : Exit Sub
        ' The editor works only on tickers already stored in myTickers, so a typed but unadded
        ' name is refused here.
        If myTickers Is Nothing OrElse Not myTickers.ContainsKey(Me.cmbTicker.Text) Then setlabeltext(Me.lblStatus, "This ticker has not yet been added; please add it first", Color.Navy, Color.White) : Exit Sub

        setAdvancedTicker()

        Me.SplitContainer1.Visible = False
        Me.Panel2.Visible = True

    End Sub

    Private Sub btnTickerOK_Click(sender As System.Object, e As System.EventArgs) Handles btnTickerOK.Click

        ' Re-selecting the ticker redraws its links so that edits made in the editor show in the
        ' tree.
        tickerSelected()
        Me.SplitContainer1.Visible = True
        Me.Panel2.Visible = False
        Me.lblStatus.Text = ""
        Me.lblStatus.BackColor = Me.Panel1.BackColor

    End Sub

    Private Sub cmbTicker_TextChanged(sender As System.Object, e As System.EventArgs) Handles cmbTicker.TextChanged
        Me.lblStatus.Text = ""
        Me.lblStatus.BackColor = Me.Panel1.BackColor
    End Sub

    Private Sub cmbTickerTypes_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbTickerTypes.SelectedIndexChanged

        setAdvancedTicker()

    End Sub

    ''' <summary>
    ''' Loads the stored value of the chosen ticker type into the text box. It does nothing if the
    ''' ticker or the type is unknown.
    ''' </summary>
    Private Sub setAdvancedTicker()

        If myTickers Is Nothing OrElse Not myTickers.ContainsKey(Me.cmbTicker.Text) Then Exit Sub

        With myTickers(Me.cmbTicker.Text)
            If Not .tickerTypes.Contains(Me.cmbTickerTypes.Text) Then Exit Sub
            Me.txtTicker.Text = .getTicker(Me.cmbTickerTypes.Text)
        End With

    End Sub

    Private Sub btnOK1_Click(sender As System.Object, e As System.EventArgs) Handles btnOK1.Click

        ' An empty box is ignored, so a ticker type cannot be cleared through this editor.
        If Me.txtTicker.Text = "" Then Exit Sub
        If myTickers Is Nothing OrElse Not myTickers.ContainsKey(Me.cmbTicker.Text) Then Exit Sub

        With myTickers(Me.cmbTicker.Text)
            If Not .tickerTypes.Contains(Me.cmbTickerTypes.Text) Then Exit Sub
            .setTicker(Me.cmbTickerTypes.Text, Me.txtTicker.Text)
        End With

    End Sub

    Private Sub lblFind_Click(sender As System.Object, e As System.EventArgs) Handles lblFind.Click

        ' Focus is moved to the browser and pending messages are processed before Ctrl+F is sent,
        ' because SendKeys goes to whichever control has focus.
        Me.wbTips.Select()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.SendKeys.Send("^f")

    End Sub

    Private Sub frmSupportLinks_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        Me.resizeAll()
        Me.movesplitter()
    End Sub

    ''' <summary>
    ''' Moves the splitter out by one pixel and back, with messages processed in between, so its
    ''' distance ends where it started.
    ''' </summary>
    Private Sub movesplitter()
        Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.SplitterDistance + 1 : Application.DoEvents()
        Me.SplitContainer1.SplitterDistance = Me.SplitContainer1.SplitterDistance - 1
    End Sub
End Class
