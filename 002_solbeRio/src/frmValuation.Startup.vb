' Prepares the valuation form when it opens: it sets up the embedded browsers, fills the model and
' discount-rate trees, sizes the splitters as fractions of their containers, seeds the dataset
' combo box and checks for Excel before building the spreadsheet menus. The load handler runs
' these stages in a fixed order and adds a line to loadSequence before each one, so the progress
' text grows stage by stage. Closing the form brings frmVTStartup back. loadViewers embeds two
' frmViewer instances in the bottom split panes and reuses them through vList, v1 and v2.
Partial Public Class frmValuation
    Inherits System.Windows.Forms.Form

    Public Sub initializeBrowsers()

        'Initialize the browser
        browserRight.ScriptErrorsSuppressed = True
        browserTips.ScriptErrorsSuppressed = True
        ' Shortcuts and the context menu are turned off only for browserRight; browserTips keeps
        ' its default behaviour.
        browserRight.WebBrowserShortcutsEnabled = False
        browserRight.IsWebBrowserContextMenuEnabled = False
        browserTips.Navigate("http://www.sec.gov/edgar/searchedgar/companysearch.html") 'load something to trigger generation of document object model (DOM)

    End Sub

    Public Sub hideEmbeddedBrowsers()

        browserRight.Visible = False
        browserTips.Visible = False
        ' Collapsing the second panels lets the first panels fill each split container;
        ' showEmbeddedBrowsers undoes each of these four settings.
        splitTop.Panel2Collapsed = True
        splitUpDown.Panel2Collapsed = True

    End Sub

    Private Sub showEmbeddedBrowsers()

        browserRight.Visible = True
        browserTips.Visible = True
        splitTop.Panel2Collapsed = False
        splitUpDown.Panel2Collapsed = False

    End Sub

    Private Sub frmValuation_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        frmVTStartup.Show()
        ' Setting Normal restores the startup form if it was minimized, so BringToFront actually
        ' makes it visible.
        frmVTStartup.WindowState = FormWindowState.Normal
        frmVTStartup.BringToFront()

    End Sub

    Private Sub addVTModels()
        'Model Tab

        Dim i As Integer

        'Add the ratio models
        TreeView1.Nodes.Clear()
        ' The tree is cleared first so that repeated calls do not duplicate nodes; ratio models
        ' are added before valuation models and so appear above them.
        addModels.addRatioModels(treeView1)

        'Add the valuation models
        addModels.addValuationModels(treeView1)

        'Define the 2nd stage discount rate options
        With tvDisc2
            .Nodes.Clear()
            ' Each node's key is used for lookup, and its Tag holds the tip identifier for that
            ' choice. The child keys are not in display order, and key "3" (Beta=1) exists only in
            ' this stage 2 tree.
            .Nodes.Add("disc2", "Stage 2 Discount Rate")
            .Nodes("disc2").Tag = "usertips_discountrate2"
            With .Nodes("disc2")
                .Nodes.Add("1", "User Defined")
                .Nodes("1").Tag = "usertips_discountrate_user"

                .Nodes.Add("2", "CAPM")
                .Nodes("2").Tag = "usertips_discountrate_capm"

                .Nodes.Add("5", "CAPM, Blume Beta")
                .Nodes("5").Tag = "usertips_discountrate_capm_blume"

                .Nodes.Add("3", "CAPM with Beta=1")
                .Nodes("3").Tag = "usertips_discountrate_capmb1"

                .Nodes.Add("4", "MCPM")
                .Nodes("4").Tag = "usertips_discountrate_mcpm"
            End With
            ' Selects the root node so that the tree has a defined selection.
            .SelectedNode = .Nodes(0)
        End With

        'Define the single stage discount rate options
        With tvDisc1
            .Nodes.Clear()
            .Nodes.Add("disc1", "Discount Rate")
            .Nodes("disc1").Tag = "usertips_discountrate"
            With .Nodes("disc1")
                .Nodes.Add("1", "User Defined")
                .Nodes("1").Tag = "usertips_discountrate_user"

                .Nodes.Add("2", "CAPM")
                .Nodes("2").Tag = "usertips_discountrate_capm"

                .Nodes.Add("5", "CAPM, Blume Beta")
                .Nodes("5").Tag = "usertips_discountrate_capm_blume"

                .Nodes.Add("4", "MCPM")
                .Nodes("4").Tag = "usertips_discountrate_mcpm"

            End With
            .SelectedNode = .Nodes(0)
        End With

        ' Requires addModels to have added at least one root node to treeView1.
        treeView1.SelectedNode = treeView1.Nodes(0)

    End Sub

    Private Sub frmValuation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Stores the current culture's decimal separator for later use with numeric text.
        myDecimal = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator

        dgData = New clsGrdData()
        dgData.dg = Me.DataGridView1

        loadSequence = "Initializing models" & Environment.NewLine
        initialize()

        loadSequence = loadSequence & "Initializing textbook" & Environment.NewLine
        initializeBrowsers()

        'Initialize the tips/help tab
        showValTutHelp()

        'Set up proxy
        myProxy = New System.Net.WebProxy
        myProxy.UseDefaultCredentials = True
        ' myWebProxy stays Nothing unless the saved IE proxy setting applies. The menu handler is
        ' called with Nothing for both arguments, so it must not rely on them.
        myWebProxy = Nothing
        ' The saved choice of Options, Use IE Proxy when Downloading.
        If MySettings.IEProxy Then UseIEProxyWhenDownloadingToolStripMenuItem_Click(Nothing, Nothing)

        'Set up the display
        splitUpDown.SplitterDistance = CInt(Me.splitUpDown.Height * 0.55)
        ' Splitter positions scale with the window; for example, a 900-pixel-wide splitTop gives a
        ' distance of 297.
        splitTop.SplitterDistance = CInt(Me.splitTop.Width * 0.33)

        SplitContainer1.SplitterDistance = CInt(Me.SplitContainer1.Width * 0.6)
        splitTextbook.SplitterDistance = CInt(Me.splitTextbook.Width * 0.3)
        splitBottom.SplitterDistance = CInt(Me.splitBottom.Width * 0.15)

        splitBottomViewers.Visible = False
        splitBottomViewers.Dock = DockStyle.Fill

        tvDisc1.Visible = False
        tvDisc2.Visible = False

        lblModel.Left = tvDisc1.Left
        lblModel.Top = 0
        lblModel.Width = tvDisc1.Width

        lblStatus.Left = tvDisc1.Left
        ' Stacks the status label one pixel below the model label; for example, a label height of
        ' 20 gives a Top of 21.
        lblStatus.Top = lblModel.Top + lblModel.Height + 1
        lblStatus.Width = tvDisc1.Width

        lblModel.Text = strIncomplete
        lblModel.Tag = "Please select the model"

        Me.Text = "GARRERIA Valuation Tutor"

        loadSequence = loadSequence & "Initializing calculator" & Environment.NewLine
        'Set up the data grid
        initializeDataGridView(DataGridView1, False)
        DataGridView1.EditMode = DataGridViewEditMode.EditOnF2
        DataGridView1.ReadOnly = False
        DataGridView1.BackgroundColor = Panel2.BackColor

        'Fill in the combobox with the first stock
        cmbDataSet.Tag = "-1"
        cmbDataSet.Items.Clear()
        cmbDataSet.Items.Add("Select Dataset")
        cmbDataSet.Items.Add("Download data...")
        cmbDataSet.Items.Add("Open Saved Dataset")
        cmbDataSet.SelectedIndex = 0

        loadSequence = loadSequence & "Adding  models" & Environment.NewLine
        addVTModels()

        'Add the descriptions
        addDescriptions()

        Me.Focus()
        loadSequence = loadSequence & "Initializing spreadsheets" & Environment.NewLine
        ' Any exception from the Excel check or from loading the spreadsheets is caught and
        ' discarded, so loading continues to the data stage.
        Try
            'See if Excel is installed
            checkExcelAndInternet()

            'Load the spreadsheets
            If Not addXLS(tsCMBXLS) Then
                'If files don't exist then make spreadsheet options invisible
                DownloadSpreadsheetToolStripMenuItem.Visible = False
                DatasetsToolStripMenuItem.Visible = False
            End If
        Catch ex As Exception

        End Try

        loadSequence = loadSequence & "Initializing data" & Environment.NewLine
        downloadDataMenu()

        cmbDataSet.Tag = "0"
        showSelections()

        ' Processes pending window messages so the form can paint before the load handler returns.
        Application.DoEvents()

        loadSequence = loadSequence & "Load sequence complete" & Environment.NewLine

    End Sub

    Private Sub loadViewers()

        ' The list is rebuilt only when it is missing or empty; a non-empty list is kept with its
        ' existing viewers.
        If vList Is Nothing OrElse vList.Count = 0 Then
            vList = New List(Of frmViewer)
        End If

        ' v1 is created only once, but it is reconfigured and reloaded on every call.
        If v1 Is Nothing Then
            v1 = New frmViewer
            vList.Add(v1)
        End If
        v1.childForm = True
        v1.noRHS = True
        v1.hideTextbook()
        v1.hideMenu()
        ' Splits the pane evenly; for example, a width of 1000 gives 500.
        splitBottomViewers.SplitterDistance = CInt(splitBottomViewers.Width * 0.5)

        ' A form must stop being top-level before it can be given a control as its parent;
        ' otherwise setting Parent throws.
        v1.TopLevel = False
        v1.Dock = DockStyle.Fill
        v1.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        v1.Parent = splitBottomViewers.Panel1
        v1.formLoadEvents()
        v1.Visible = True

        Application.DoEvents()

        ' v2 follows the same steps as v1 but is placed in Panel2, and the splitter is not set
        ' again.
        If v2 Is Nothing Then
            v2 = New frmViewer
            vList.Add(v2)

        End If
        v2.childForm = True
        v2.noRHS = True
        v2.hideTextbook()
        v2.hideMenu()
        v2.TopLevel = False
        v2.Dock = DockStyle.Fill
        v2.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        v2.Parent = splitBottomViewers.Panel2
        v2.formLoadEvents()
        v2.Visible = True

        Application.DoEvents()

    End Sub

End Class
