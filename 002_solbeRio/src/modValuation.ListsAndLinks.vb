Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The rest of modValuation: the dataset state and its lists, the windows the workspace shares,
''' the research links, the problem spreadsheets and the Excel export.
''' </summary>
Partial Public Module modValuation

#Region "Dataset state"
    ''' <summary>
    ''' The loaded dataset keyed by stock name; Nothing until a dataset is read.
    ''' </summary>
    Public security As Dictionary(Of String, clsSecurity)
    ''' <summary>
    ''' Ticker to stock name, in dataset order; initializeLists rebuilds it.
    ''' </summary>
    Public tickerSecurity As Dictionary(Of String, String)
    ''' <summary>
    ''' The program runs as the demo until the sign-in says otherwise; the sign-in sets both.
    ''' </summary>
    Public boolDemoVersion As Boolean = True
    Public strAuthString As String
    ''' <summary>
    ''' The module's folder on the server and its textbook page, both under strGARRERIAPath; the
    ''' start sets them.
    ''' </summary>
    Public stV As String
    Public stVText As String

    ''' <summary>
    ''' The subset window's groups: each distinct industry, sector, SIC code and index, sorted.
    ''' </summary>
    Public industryList As List(Of String)
    Public sectorList As List(Of String)
    Public SICList As List(Of String)
    Public indexList As List(Of String)
    ''' <summary>
    ''' SIC code to its description, read from the server's SICCodes.txt (code=description).
    ''' </summary>
    Public SICDescriptions As Dictionary(Of String, String)
    ''' <summary>
    ''' The fields a market update may change; everything else in a market file is ignored.
    ''' </summary>
    Public mktDataFields As New List(Of String) From {"Market Price", "Beta", "Volatility", "Equity Volatility", "Dividend Yield", "Bond Yield", "Risk Free Rate", "Risk Free Interest Rate", "Expected EPS"}
    ''' <summary>
    ''' Field name to its item type (1 statement figure, 2 rate or parameter); clsSecurity
    ''' registers each field's first type.
    ''' </summary>
    Public itemTypeList As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Other names for fields: a loaded "Liabilities" is the "Total Liabilities" field.
    ''' </summary>
    Public textMapping As New Dictionary(Of String, String) From {{"Liabilities", "Total Liabilities"}}

    ''' <summary>
    ''' Rebuilds the subset groups and the ticker list from the loaded dataset.
    ''' </summary>
    Public Sub initializeLists()
        industryList = New List(Of String)
        sectorList = New List(Of String)
        SICList = New List(Of String)
        indexList = New List(Of String)
        tickerSecurity = New Dictionary(Of String, String)
        If SICDescriptions Is Nothing OrElse SICDescriptions.Count = 0 Then
            SICDescriptions = New Dictionary(Of String, String)
            For Each line As String In moduleFileLines("SICCodes.txt")
                Dim pair() As String = line.Split("="c)
                If pair.Length > 1 AndAlso Not SICDescriptions.ContainsKey(pair(0).Trim) Then SICDescriptions.Add(pair(0).Trim, pair(1).Trim)
            Next
        End If
        If security Is Nothing Then Exit Sub
        For Each sec As clsSecurity In security.Values
            addListItem(industryList, sec.industryName)
            addListItem(sectorList, sec.sectorName)
            addListItem(SICList, sec.SICCode)
            If sec.indexes IsNot Nothing Then
                For Each strIndex As String In sec.indexes
                    addListItem(indexList, strIndex)
                Next
            End If
            If sec.stockTicker <> "" AndAlso Not tickerSecurity.ContainsKey(sec.stockTicker) Then tickerSecurity.Add(sec.stockTicker, sec.secName)
        Next
        industryList.Sort()
        sectorList.Sort()
        SICList.Sort()
        indexList.Sort()
    End Sub

    Private Sub addListItem(ByVal lst As List(Of String), ByVal item As String)
        If item <> "" AndAlso Not lst.Contains(item) Then lst.Add(item)
    End Sub

    ''' <summary>
    ''' The check run after a dataset is read. A sector line that lists denominators replaces them
    ''' all, so each security is given back the "Default" denominator of 1 that fields without
    ''' their own denominator use, and that the data editor lists first.
    ''' </summary>
    Public Sub auditSecurities()
        If security Is Nothing Then Exit Sub
        For Each sec As clsSecurity In security.Values
            If Not sec.getDenominatorList.ContainsKey("Default") Then sec.addDenominator("Default", 1)
        Next
    End Sub
#End Region

#Region "Windows"
    ''' <summary>
    ''' The details window of the last calculation; the workspace creates it on first use.
    ''' </summary>
    Public fDetails As frmSupport
    Public pieClickData As Hashtable
    Private dataSelectForm As frmDataSelect

    ''' <summary>
    ''' The dataset choice dialog. One instance is kept, so the choice can be read after it hides.
    ''' </summary>
    Public ReadOnly Property fData() As frmDataSelect
        Get
            If dataSelectForm Is Nothing OrElse dataSelectForm.IsDisposed Then dataSelectForm = New frmDataSelect
            Return dataSelectForm
        End Get
    End Property

    ''' <summary>
    ''' Shows a page in the main window's help pane.
    ''' </summary>
    Public Sub parentHelpBrowser(ByVal url As String)
        frmValuation.browserRight.Visible = True
        frmValuation.browserRight.Navigate(url)
    End Sub
#End Region

#Region "Research links"
    ''' <summary>
    ''' Filing type to its link lines, "type=Header=header=Display=text=Link=url", one per line.
    ''' </summary>
    Public filingTypes As Dictionary(Of String, String)
    ''' <summary>
    ''' The text of the server's filingTypes.txt; "" until it has been read.
    ''' </summary>
    Public contentFilingType As String = ""
    ''' <summary>
    ''' Lines naming a ticker type ("Yahoo Ticker"), and rules "pattern#source=tickerType" that put
    ''' that type's ticker in the links whose address contains the lowercase pattern.
    ''' </summary>
    Public tickerRules As List(Of String)
    Public myTickers As Dictionary(Of String, clsSecurity)
    Public myInfoWindows As List(Of frmSupportLinks)

    ''' <summary>
    ''' Reads the filing types (once) and lists them in the combo.
    ''' </summary>
    Public Sub setLinkFiles(ByVal cmb As ComboBox)
        If contentFilingType = "" Then contentFilingType = String.Join(Environment.NewLine, moduleFileLines("filingTypes.txt"))
        filingTypes = New Dictionary(Of String, String)
        For Each line As String In Split(contentFilingType, Environment.NewLine)
            Dim fType As String = line.Split("="c)(0)
            If line.Split("="c).Length < 7 Then Continue For
            If filingTypes.ContainsKey(fType) Then
                filingTypes(fType) &= Environment.NewLine & line
            Else
                filingTypes.Add(fType, line)
                cmb.Items.Add(fType)
            End If
        Next
    End Sub

    Public Sub setTickerRules()
        Dim rules As New List(Of String)
        For Each line As String In moduleFileLines("tickerRules.txt")
            If line.Trim <> "" Then rules.Add(line.Trim)
        Next
        tickerRules = rules
    End Sub

    ''' <summary>
    ''' Every open links window lists the current tickers.
    ''' </summary>
    Public Sub updateLinkWindows()
        If myInfoWindows Is Nothing Then Exit Sub
        myInfoWindows.RemoveAll(Function(w) w.IsDisposed)
        For Each w As frmSupportLinks In myInfoWindows
            w.updateTickers()
        Next
    End Sub

    ''' <summary>
    ''' The lines of a file in the module's folder on the server; none when it can't be had.
    ''' </summary>
    Private Function moduleFileLines(ByVal fileName As String) As String()
        Dim text As String = ""
        Try
            text = garreriaCommon.downloadTextFile(strGARRERIAPath & stV & fileName, Nothing, Nothing)
        Catch ex As Exception
        End Try
        If text Is Nothing Then Return New String() {}
        Return text.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function
#End Region

#Region "Spreadsheets"
    ''' <summary>
    ''' Lists the problem spreadsheets named in the server's xls/xlsList.txt, under a first item
    ''' that opens nothing. False when there are none.
    ''' </summary>
    Public Function addXLS(ByVal cmb As ToolStripComboBox) As Boolean
        Dim item As New comboBoxItems
        cmb.Items.Clear()
        item.strItem = "Select a spreadsheet"
        item.strLabel = ""
        cmb.Items.Add(item)
        For Each line As String In moduleFileLines("xls/xlsList.txt")
            item = New comboBoxItems
            item.strItem = line.Trim
            item.strLabel = line.Trim
            cmb.Items.Add(item)
        Next
        cmb.SelectedIndex = 0
        Return cmb.Items.Count > 1
    End Function

    Public myExcel As Excel.Application

    ''' <summary>
    ''' A sheet name for an export, short enough for Excel: the initials of the path above the
    ''' leaf, the path's own separator, then the leaf without spaces ("VMDMSM\1Stage" for the
    ''' workspace's 1 Stage dividend model, "VMDMSM;1Stage" for a window titled by its path). So
    ''' leaves such as "1 Stage" of different models, and the windows of one model, get different
    ''' sheets.
    ''' </summary>
    Public Function excelSheetName(ByVal text As String, ByVal fullPath As String) As String
        Dim separators() As Char = {"\"c, ";"c}
        Dim parts() As String = fullPath.Split(separators)
        If parts.Length = 1 Then Return text.Replace(" ", "")
        Dim name As String = ""
        For i As Integer = 0 To parts.GetUpperBound(0) - 1
            For Each word As String In parts(i).Split(" "c)
                If word <> "" Then name &= word.Substring(0, 1)
            Next
        Next
        Return name & fullPath(fullPath.LastIndexOfAny(separators)) & text.Split(separators).Last.Replace(" ", "")
    End Function

    ''' <summary>
    ''' Exports a grid through clsGARRERIAExcel, which writes the header row (with the date in its
    ''' first cell) and the rows from A1. The two titles go before that date. Without boolHeaders
    ''' the column headers are cleared, for grids whose headers only repeat the sheet's letters.
    ''' </summary>
    Public Sub exportDataGridViewToExcel(ByVal title1 As String, ByVal title2 As String, ByVal xlBase As clsGARRERIAExcel, ByVal xlApp As Excel.Application, ByVal xlSheet As Excel.Worksheet, ByVal dg As DataGridView, ByVal boolHeaders As Boolean)
        xlBase.exportDataGridViewToExcel(xlApp, xlSheet, dg)
        Dim title As String = Trim(Trim(title1) & " " & Trim(title2))
        If title <> "" Then xlSheet.Range("A1").Value = title & " " & xlSheet.Range("A1").Value
        If Not boolHeaders AndAlso dg.Columns.Count > 1 Then xlSheet.Range("B1:" & xlBase.exlColLetter(dg.Columns.Count) & "1").Value = ""
    End Sub
#End Region

End Module
