''' <summary>
''' Holds one company's data for valuation and ratio screens: its classification text, ticker codes
''' by type, index memberships, web links grouped under headers, named denominators, and a
''' dictionary of secFieldItem entries keyed by field name. The constructor seeds every known field
''' with a demo default. Loading then passes split "name=field=value..." lines to setField1, which
''' sends tickers, classification and denominators to their own stores and hands every other field
''' to setField, which only overwrites fields already seeded. Each field carries a raw value and a
''' denominator name, and recalcPerShareValue divides one by the other into the current per-share
''' value that getValue and the ratio properties read. A few names, such as EBIT, are computed on
''' each read instead of stored, and saveToFile writes the same line format that setField1 reads
''' back.
''' </summary>
Public Class clsSecurity
    Public secName As String
    Public SICCode As String
    Public industryName As String
    Public sectorName As String
    ''' <summary>
    ''' Maps a denominator name to the divisor that turns a field's raw value into a per-share
    ''' value. Construction, or a sector line without a denominator section, leaves only "Default"
    ''' at 1.
    ''' </summary>
    Private denominators As Dictionary(Of String, Single)
    ''' <summary>
    ''' Maps a ticker type name to its ticker value. initTickers fixes the set of keys, and
    ''' setTicker never adds new ones.
    ''' </summary>
    Private myTickerList As Dictionary(Of String, String)
    Public indexes As List(Of String)
    Public filingType As String
    ''' <summary>
    ''' Maps a link header to its list of display text and link pairs. setWebLink fills it while
    ''' loading, or setDefaultLinks fills it the first time setLinks runs with nothing loaded.
    ''' </summary>
    Private myLinks As Dictionary(Of String, List(Of comboBoxItems))
    ''' <summary>
    ''' Holds the text "True" or "False". With selected-only output, saveToFile writes the record
    ''' only when this is exactly "True".
    ''' </summary>
    Private isSelected As String
    ''' <summary>
    ''' Maps a field name to its secFieldItem. initializeDefaults seeds it with every known field,
    ''' and setField only replaces entries that already exist, so this key set decides which loaded
    ''' fields are kept.
    ''' </summary>
    Private myValues As Dictionary(Of String, secFieldItem)
    ''' <summary>
    ''' The period and filing dates are kept as the text read from the sector line. Only
    ''' getPeriodDate and getFilingDate turn them into dates.
    ''' </summary>
    Private periodDate As String
    Private filingDate As String
    ''' <summary>
    ''' The marker expected at index 3 of a split sector line. Its presence tells setDenominators
    ''' that name and value pairs follow.
    ''' </summary>
    Private Const cTextDenom As String = "Denominators"

    ''' <summary>
    ''' Compares case-insensitively against the stored ticker values, not the type names, so a
    ''' ticker of any type can match. An empty or not yet built list gives False without building
    ''' it.
    ''' </summary>
    Public Function isValidTicker(ByVal strTicker As String) As Boolean
        Dim sKey As String
        If (myTickerList Is Nothing OrElse myTickerList.Count = 0) Then Return False
        For Each sKey In myTickerList.Keys
            If (myTickerList(sKey).ToLower = strTicker.ToLower) Then Return True
        Next
        Return False
    End Function

    Public Function hasTickerType(ByVal tickerType As String) As Boolean
        ' Builds the ticker list on first use, so the answer reflects the types taken from the
        ' ticker rules.
        If (myTickerList Is Nothing) Then initTickers()
        Return myTickerList.ContainsKey(tickerType)
    End Function

    ''' <summary>
    ''' Returns the live dictionary rather than a copy, so changes made by the caller change this
    ''' security's tickers.
    ''' </summary>
    Public Function getTickerList() As Dictionary(Of String, String)
        Return myTickerList
    End Function

    ''' <summary>
    ''' Returns a copy of the type names, which lets initializeDefaults call setTicker while looping
    ''' over the result.
    ''' </summary>
    Public Function tickerTypes() As ArrayList
        If (myTickerList Is Nothing) Then initTickers()
        Return New ArrayList(myTickerList.Keys)
    End Function

    ''' <summary>
    ''' With no ticker rules, a fixed set of five types is used. Otherwise every rule line that has
    ''' no "#" and mentions "ticker" becomes a type with an empty value. Rules containing "#" are
    ''' link rules, handled in applyTickerRules.
    ''' </summary>
    Private Sub initTickers()
        Dim xField As String
        ' setTickerRules is called only when the rules have not been loaded yet.
        If (tickerRules Is Nothing) Then setTickerRules()
        myTickerList = New Dictionary(Of String, String)
        ' With no rules, each of the five fixed types starts with the same demo ticker value.
        If (tickerRules.Count = 0) Then
            myTickerList.Add("Yahoo Ticker", "IBM")
            myTickerList.Add("MSN Ticker", "IBM")
            myTickerList.Add("CIK Ticker", "IBM")
            myTickerList.Add("RT Ticker", "IBM")
            myTickerList.Add("Morningstar Ticker", "IBM")
        Else
            For Each xField In tickerRules
                If (Not xField.Contains("#") And xField.ToLower.Contains("ticker")) Then
                    myTickerList.Add(xField, "")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' An unknown type gives an empty string rather than an error. That is the same value a
    ''' rule-defined type holds before any ticker is loaded.
    ''' </summary>
    Public Function getTicker(ByVal tickerType As String) As String
        If (myTickerList Is Nothing) Then initTickers()
        If (myTickerList.ContainsKey(tickerType)) Then Return myTickerList(tickerType)
        Return ""
    End Function
    ''' <summary>
    ''' Only types created by initTickers can be set; a value for any other type is dropped without
    ''' notice.
    ''' </summary>
    Public Sub setTicker(ByVal tickerType As String, ByVal tickerValue As String)
        If (myTickerList Is Nothing) Then initTickers()
        If (myTickerList.ContainsKey(tickerType)) Then myTickerList(tickerType) = tickerValue
    End Sub

    Public ReadOnly Property stockTicker() As String
        Get
            Dim sKey As String
            If (myTickerList Is Nothing) Then Return ""
            ' The preferred ticker type checked here is returned whenever it is present, even if
            ' its value is empty. Only when it is absent does the first non-empty value in
            ' enumeration order win, and "" is returned if there is none.
            If (myTickerList.ContainsKey("Yahoo Ticker")) Then Return myTickerList("Yahoo Ticker")
            For Each sKey In myTickerList.Keys
                If (myTickerList(sKey) <> "") Then Return myTickerList(sKey)
            Next
            Return ""
        End Get
    End Property

    Public ReadOnly Property stockName() As String
        Get
            Return secName
        End Get
    End Property
    Public ReadOnly Property stockSIC() As String
        Get
            Return SICCode
        End Get
    End Property

    Public ReadOnly Property stockSector() As String
        Get
            Return sectorName
        End Get
    End Property

    Public ReadOnly Property stockIndustry() As String
        Get
            Return industryName
        End Get
    End Property

    Public Property stockSelected() As String
        Get
            Return isSelected
        End Get
        Set(ByVal value As String)
            isSelected = value
        End Set
    End Property

    Public ReadOnly Property stockIndexes() As String
        Get
            Dim strTemp As String
            strTemp = ""
            ' Joins the names with commas, so a list holding "A" and "B" gives "A,B", and a
            ' missing list gives "".
            If (indexes IsNot Nothing) Then strTemp = String.Join(",", indexes.ToArray)
            Return strTemp
        End Get
    End Property

    ''' <summary>
    ''' Reads the raw total assets, not the per-share value. FormatNumber is given no decimals, a
    ''' leading zero, parentheses for negatives and digit grouping, so 83 becomes "83" and -1
    ''' becomes "(1)".
    ''' </summary>
    Public ReadOnly Property aggAssets() As String
        Get
            Dim xTemp As Single
            xTemp = getRawValue("Total Assets")
            Return FormatNumber(xTemp, 0, vbTrue, vbTrue, vbTrue)
        End Get
    End Property

    Public ReadOnly Property aggSales() As String
        Get
            Dim xTemp As Single
            xTemp = getRawValue("Sales")
            Return FormatNumber(xTemp, 0, vbTrue, vbTrue, vbTrue)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same formatting with two decimals, so the demo raw price of 120 shows as "120.00".
    ''' </summary>
    Public ReadOnly Property marketValue() As String
        Get
            Dim xTemp As Single
            xTemp = getRawValue("Market Price")
            Return FormatNumber(xTemp, 2, vbTrue, vbTrue, vbTrue)
        End Get
    End Property

    ''' <summary>
    ''' Divides the per-share market price by the current value of book value of equity, read
    ''' straight from its entry rather than through getValue. The demo values give 120 / 97.63 =
    ''' 1.22913, and a zero book value gives "N/A".
    ''' </summary>
    Public ReadOnly Property priceBook() As String
        Get
            Dim mktPrice As Single
            Dim bookValueEquity As Single
            mktPrice = getValue("Market Price")
            bookValueEquity = myValues("Book Value of Equity").currentPSValue
            If (bookValueEquity <> 0) Then Return FormatNumber(mktPrice / bookValueEquity, 5, vbTrue, vbTrue, vbTrue)
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Computes return on equity times the retained share of earnings. The payout ratio comes from
    ''' getInterceptedValue as annual dividend over net income. The demo values give 10 / 17.345 =
    ''' 0.57654 and a payout of 4.5 / 10 = 0.45, so the result is 0.57654 × 0.55 = 0.31710. Zero
    ''' equity gives "N/A".
    ''' </summary>
    Public ReadOnly Property getFundGrowth() As String
        Get
            Dim xGrowth As Single
            Dim xNIncome As Single, xEquity As Single

            xEquity = getValue("Shareholders Equity")
            xNIncome = getValue("Net Income")
            If (xEquity <> 0) Then
                xGrowth = xNIncome / xEquity
                xGrowth *= (1 - getValue("Dividend Payout Ratio"))
                Return FormatNumber(xGrowth, 5, vbTrue, vbTrue, vbTrue)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Computes the same quotient as getPERatio but formats it directly; the demo values give 120 /
    ''' 10 = 12.00000.
    ''' </summary>
    Public ReadOnly Property PERatio() As String
        Get
            Return FormatNumber(getValue("Market Price") / getValue("Earnings Per Share"), 5)
        End Get
    End Property

    ''' <summary>
    ''' Uses an exact, case-sensitive match against the subset names loaded from "Subset" lines.
    ''' </summary>
    Public Function indexContains(ByVal strIndex As String) As Boolean
        If (indexes IsNot Nothing) Then Return indexes.Contains(strIndex)
        Return False
    End Function

    ''' <summary>
    ''' Clears the imputed flag on every field, so getImputedValue falls back to current per-share
    ''' values until setImputedValue marks a field again.
    ''' </summary>
    Public Sub resetImputed()
        Dim xField As String
        If (myValues Is Nothing) Then Exit Sub
        For Each xField In myValues.Keys
            myValues(xField).isImputed = 0
        Next

    End Sub
    ''' <summary>
    ''' Undoes setDefaultDenominator by copying back the denominator name recorded when setField
    ''' last loaded the field.
    ''' </summary>
    Public Sub restoreBaseDenom(ByVal strField As String)
        If (myValues Is Nothing) Then Exit Sub
        myValues(strField).defDenom = myValues(strField).baseDefDenom
    End Sub

    ''' <summary>
    ''' Restores the raw value recorded at load. The per-share value is not recomputed until
    ''' recalcPerShareValue runs.
    ''' </summary>
    Public Sub restoreBaseValue(ByVal strField As String)
        If (myValues Is Nothing) Then Exit Sub
        myValues(strField).rawValue = myValues(strField).baseRawValue
    End Sub
    ''' <summary>
    ''' Treats an exact zero as missing and replaces it with the field's default. A field replaced
    ''' by setField holds whatever default a fresh secFieldItem has, since setField does not copy
    ''' the old one over.
    ''' </summary>
    Public Sub setMissingValues()
        Dim xField As String
        Dim xValue As Single
        For Each xField In myValues.Keys
            xValue = myValues(xField).currentPSValue
            If (xValue = 0) Then
                myValues(xField).currentPSValue = myValues(xField).defaultValue
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes one split "name=Header=header=Display=text=Link=..." line. Index 2 is the header,
    ''' index 4 is the display text, and every piece from index 6 on belongs to the link, which is
    ''' rejoined with "=" because the link itself may contain that character. For example, the
    ''' pieces "a?b" and "c" at indexes 6 and 7 come back as "a?b=c". Lines whose upper bound is
    ''' below 6 are ignored.
    ''' </summary>
    Public Sub setWebLink(ByVal strData() As String)
        Dim n As Integer
        Dim strField As String
        Dim xLink As List(Of comboBoxItems)
        Dim xItem As comboBoxItems, xExist As comboBoxItems
        Dim boolFound As Boolean
        Dim xHeader As String
        Dim yItem As String
        Dim xString As String
        Dim k As Integer, m As Integer
        n = strData.GetUpperBound(0)
        If (myLinks Is Nothing) Then myLinks = New Dictionary(Of String, List(Of comboBoxItems))
        xHeader = strData(2)
        If (n >= 6) Then
            If (Not myLinks.ContainsKey(xHeader)) Then
                xLink = New List(Of comboBoxItems)
                myLinks.Add(xHeader, xLink)
            End If
            xLink = myLinks(xHeader)
            xItem = New comboBoxItems
            yItem = strData(4)
            xItem.strItem = yItem
            xString = ""
            For m = 6 To n
                xString &= strData(m) & "="
            Next
            ' The loop leaves one "=" after the last piece; this cuts it off.
            If (xString.EndsWith("=")) Then xString = xString.Substring(0, xString.Length - 1)
            xItem.strDescriptor = xString
            boolFound = False

            ' A pair already listed under the header with the same text and link is not added
            ' again, so reloading the same lines does not duplicate entries.
            For Each xExist In xLink
                If (xExist.strItem = xItem.strItem And xExist.strDescriptor = xItem.strDescriptor) Then
                    boolFound = True
                End If
            Next
            If (Not boolFound) Then
                xLink.Add(xItem)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Divides market price by free cash flow to equity; the demo values give 120 / 14 = 8.57143.
    ''' </summary>
    Public ReadOnly Property getPriceFCFERatio() As String
        Get
            Return ratio(getValue("Market Price"), getValue("Free Cash Flow to Equity"))
        End Get
    End Property
    ''' <summary>
    ''' Gives the share of net income not backed by operating cash flow. The demo values give (10 -
    ''' 16) / 10 = -0.60000, and zero net income gives "N/A".
    ''' </summary>
    Public ReadOnly Property getPctOperAccruals() As String
        Get
            Return ratio(getValue("Net Income") - getValue("Cash Flow from Operations"), getValue("Net Income"))
        End Get
    End Property

    ''' <summary>
    ''' Only names listed in mktDataFields are accepted; any other name is dropped without notice.
    ''' </summary>
    Public Sub updateMarketDataField(ByVal strKey As String, ByVal strValue As String)
        Dim strSplit(2) As String, n As Integer
        Dim boolUpdateMe As Boolean
        boolUpdateMe = False
        strKey = Trim(strKey)
        If (mktDataFields.Contains(strKey)) Then
            boolUpdateMe = True
        End If

        If (boolUpdateMe) Then
            ' Builds a three-slot array shaped like a split "name=field=value" line, with slot 0
            ' unused, so setField can treat it as a loaded line. Passing n = 2 sends it down the
            ' branch that has no numerator, denominator or scaling.
            strSplit(1) = strKey
            strSplit(2) = strValue
            n = 2
            setField(strSplit, n)
        End If
    End Sub

    ''' <summary>
    ''' A field loaded with numerator data reports its base raw value; any other field reports its
    ''' base per-share value. This gives the same result as getBaseValue, and 0 for an unknown
    ''' field.
    ''' </summary>
    Public Function getBasePSValue(ByVal strField As String) As Single
        If (Not myValues.ContainsKey(strField)) Then Return 0
        If (myValues(strField).hasRaw) Then
            Return myValues(strField).baseRawValue
        End If
        Return myValues(strField).basePSValue
    End Function

    Public Function getBaseValue(ByVal strField As String) As Single
        If (Not myValues.ContainsKey(strField)) Then Return 0
        If (myValues(strField).hasRaw) Then
            Return myValues(strField).baseRawValue
        End If
        Return myValues(strField).basePSValue
    End Function

    ''' <summary>
    ''' setField sets this flag when it loads a field; setDefaultValue does not set it.
    ''' </summary>
    Public Function hasDatasetValue(ByVal strField As String) As Boolean
        If (Not myValues.ContainsKey(strField)) Then Return False
        Return myValues(strField).hasValue
    End Function
    ''' <summary>
    ''' The flag comes from neededRawValues at load, or from the argument given to setDefaultValue.
    ''' </summary>
    Public Function needsRawValue(ByVal strField As String) As Boolean
        If (Not myValues.ContainsKey(strField)) Then Return False
        Return myValues(strField).needsRaw
    End Function
    Public Function hasRawValue(ByVal strField As String) As Boolean
        If (Not myValues.ContainsKey(strField)) Then Return False
        Return myValues(strField).hasRaw
    End Function
    ''' <summary>
    ''' -1 marks an unknown field. A known field returns the type code given in initializeDefaults
    ''' or taken from itemTypeList at load.
    ''' </summary>
    Public Function itemType(ByVal strField As String) As Integer
        If (Not myValues.ContainsKey(strField)) Then Return -1
        Return myValues(strField).itemType
    End Function

    Public ReadOnly Property getPeriodDate() As String
        Get
            Dim strPD As String
            ' myToInteger turns the stored text into a whole number, which is read as an OLE
            ' Automation date serial and printed in the short date pattern of serverCultureInfo.
            ' Empty text or any failure gives "".
            If (periodDate = "") Then Return ""
            Try
                strPD = Date.FromOADate(myToInteger(periodDate)).ToString("d", serverCultureInfo)
            Catch ex As Exception
                strPD = ""
            End Try
            Return strPD
        End Get
    End Property
    ''' <summary>
    ''' Applies the same conversion as getPeriodDate to the filing date text.
    ''' </summary>
    Public ReadOnly Property getFilingDate() As String
        Get
            If (filingDate = "") Then Return ""
            Try
                Return Date.FromOADate(myToInteger(filingDate)).ToString("d", serverCultureInfo)
            Catch ex As Exception
            End Try
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Only changes the value of a denominator that already exists; unknown names are ignored.
    ''' Fields using this denominator keep their old per-share value until recalcPerShareValue runs.
    ''' </summary>
    Public Sub setDenominatorValue(ByVal strDenomName As String, ByVal dValue As Single)
        If (denominators Is Nothing) Then Exit Sub
        If (Not denominators.ContainsKey(strDenomName)) Then Exit Sub
        denominators(strDenomName) = dValue
    End Sub

    ''' <summary>
    ''' Both the denominator name and the field must already exist. The per-share value is not
    ''' recomputed here.
    ''' </summary>
    Public Sub setDefaultDenominator(ByVal strField As String, ByVal strDenomName As String)
        If (denominators Is Nothing) Then Exit Sub
        If (Not denominators.ContainsKey(strDenomName)) Then Exit Sub
        If (Not myValues.ContainsKey(strField)) Then Exit Sub
        myValues(strField).defDenom = strDenomName
    End Sub
    Public Sub addDenominator(ByVal denName As String, ByVal denValue As Single)
        If (denominators Is Nothing) Then denominators = New Dictionary(Of String, Single)
        If (denominators.ContainsKey(denName)) Then
            myMsgBox("This denominator already exists")
            Exit Sub
        End If
        ' A zero or negative divisor is stored as 1, so a new denominator cannot start at zero or
        ' below.
        If (denValue <= 0) Then denValue = 1
        denominators.Add(denName, denValue)

    End Sub
    ''' <summary>
    ''' Reads the rest of a split sector line, where n is its upper bound. Index 3 must be the
    ''' denominator marker; after it, indexes 4, 6, 8 and so on hold names and the next index holds
    ''' each value. For example, "X=Sector=S=Denominators=Default=1=Shares=2=Period Ending=p" gives
    ''' the denominators Default 1 and Shares 2 and the period text "p". Without the marker, only
    ''' "Default" at 1 is kept. The whole dictionary is replaced, so denominators added earlier are
    ''' dropped.
    ''' </summary>
    Private Sub setDenominators(ByVal strSplit() As String, ByVal n As Integer)
        Dim i As Integer
        denominators = New Dictionary(Of String, Single)
        If (n < 3 OrElse strSplit(3).ToLower <> cTextDenom.ToLower) Then
            denominators.Add("Default", 1)
            Exit Sub
        End If
        For i = 4 To n Step 2
            If (strSplit(i).ToLower = "Period Ending".ToLower) Then
                periodDate = strSplit(i + 1)
            ElseIf (strSplit(i).ToLower = "SEC Filing Date".ToLower) Then
                filingDate = strSplit(i + 1)
            ElseIf (strSplit(i).ToLower.Contains("statement") And strSplit(i).ToLower.Contains("date")) Then
            Else
                denominators.Add(strSplit(i), myToSingle(strSplit(i + 1)))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Entry point for one loaded line split on "=". Index 0 is the security name, which is not
    ''' read here, index 1 is the field and index 2 the value, and longer lines carry extra data.
    ''' Lines with fewer than three pieces are ignored.
    ''' </summary>
    Public Sub setField1(ByVal strSplit() As String)
        Dim n As Integer
        Dim strField As String
        Dim strValue As String
        n = strSplit.GetUpperBound(0)
        If (n < 2) Then Exit Sub
        strField = Trim(strSplit(1))
        strValue = Trim(strSplit(2))
        ' Ticker types are checked first, so a field whose name matches a ticker type is never
        ' stored as a value.
        If (myTickerList Is Nothing) Then initTickers()
        If (myTickerList.ContainsKey(strField)) Then
            setTicker(strField, strValue)
            Exit Sub
        End If
        Select Case strField.ToLower
            Case "Selected".ToLower
                ' Anything other than "false" in any letter case, including an empty value, marks
                ' the security selected.
                If (strValue.ToLower = "false") Then
                    isSelected = "False"
                Else
                    isSelected = "True"
                End If
            Case "Sector".ToLower
                sectorName = strValue
                If (sectorName = "") Then sectorName = "Unspecified"
                ' The sector line also carries denominators and dates, so every sector line
                ' rebuilds the denominator set.
                setDenominators(strSplit, n)
            Case "Industry".ToLower
                industryName = strValue
                If (industryName = "") Then industryName = "Unspecified"

            Case "SIC Code".ToLower
                SICCode = strValue
                If (SICCode = "") Then SICCode = "Unspecified"
            Case "Filing Type".ToLower
                filingType = strValue
            Case "Subset".ToLower
                ' The first real subset replaces the demo index placed by initializeDefaults, so a
                ' loaded security does not keep it.
                If (indexes.Contains("Demo Index")) Then indexes = New List(Of String)
                ' Empty names and repeats are skipped.
                If (Not indexes.Contains(strValue) And strValue <> "") Then indexes.Add(strValue)
            ' Every other line is treated as a value line for setField, including lines that carry
            ' numerator data.
            Case Else
                setField(strSplit, n)

        End Select
    End Sub
    ''' <summary>
    ''' Builds a fresh secFieldItem from a split line and stores it only if the field already exists
    ''' in myValues; unknown fields are discarded. The value at index 2 goes through
    ''' Single.TryParse, so text that does not parse becomes 0.
    ''' </summary>
    Private Sub setField(ByVal strSplit() As String, ByVal n As Integer)
        Dim strField As String, xValue As Single
        Dim xItem As secFieldItem
        strField = Trim(strSplit(1))
        Single.TryParse(strSplit(2), xValue)
        ' Seeding here means the first loaded line finds every known field present.
        If (myValues Is Nothing) Then
            myValues = New Dictionary(Of String, secFieldItem)
            initializeDefaults()
        End If
        xItem = New secFieldItem
        xItem.currentPSValue = xValue
        xItem.basePSValue = xValue
        If (itemTypeList.ContainsKey(strField)) Then xItem.itemType = itemTypeList(strField)
        xItem.hasValue = True
        If (neededRawValues.Contains(strField)) Then
            xItem.needsRaw = True
        Else
            xItem.needsRaw = False
        End If
        ' Lines of the form "name=field=value=Numerator=raw=Denominator=d=Scaling=s", as written
        ' by saveToFile, have upper bound 8. The raw value, denominator name and scaling are
        ' therefore taken from indexes 4, 6 and 8, and the first two are also saved as the base
        ' for restoreBaseValue and restoreBaseDenom.
        If (n > 7) Then
            xItem.rawValue = myToSingle(strSplit(4))
            xItem.defDenom = strSplit(6)
            xItem.scaleValue = strSplit(8)
            xItem.baseRawValue = xItem.rawValue
            xItem.baseDefDenom = xItem.defDenom
            xItem.hasRaw = True
        Else
            ' Without numerator data, the raw value equals the per-share value under the "Default"
            ' denominator, so recalcPerShareValue gives back the same number while Default stays
            ' at 1.
            xItem.rawValue = xValue
            xItem.defDenom = "Default"
            xItem.scaleValue = "0"
            xItem.baseRawValue = xItem.rawValue
            xItem.baseDefDenom = xItem.defDenom
            xItem.hasRaw = False
        End If
        If (myValues.ContainsKey(strField)) Then
            myValues(strField) = xItem
        End If
        ' A loaded "Volatility" value is also stored under "Equity Volatility", and "Liabilities"
        ' under "Total Liabilities". This rewrites index 1 of the caller's array.
        If (strField = "Volatility") Then
            strSplit(1) = "Equity Volatility"
            setField(strSplit, n)
        End If
        If (strField = "Liabilities") Then
            strSplit(1) = "Total Liabilities"
            setField(strSplit, n)
        End If
    End Sub

    ''' <summary>
    ''' Appends a "name=field=value" line for every field to the given text and returns it. The
    ''' input comes back unchanged when there are no fields.
    ''' </summary>
    Public Function networkStringA(ByVal sb As String) As String
        Dim xItem As secFieldItem
        Dim xField As String
        If (myValues Is Nothing) Then
            Return sb
        End If
        For Each xField In myValues.Keys
            xItem = myValues(xField)
            sb &= secName & "=" & xField & "=" _
                    & FormatNumber(xItem.currentPSValue, 5) & Environment.NewLine
        Next

        Return sb
    End Function
    ''' <summary>
    ''' Writes the classification and subset lines, then one line per requested field name with its
    ''' current per-share value to five decimals. It writes no tickers, denominators or links.
    ''' </summary>
    Public Function saveToFileFields(ByVal strFields As ArrayList) As String
        Dim sb As Text.StringBuilder
        Dim sF As String
        Dim strI As String
        If (myValues Is Nothing) Then Return ""
        sb = New Text.StringBuilder
        sb.Append(secName & "=Sector=" & sectorName & Environment.NewLine)
        sb.Append(secName & "=Industry=" & industryName & Environment.NewLine)
        sb.Append(secName & "=SIC Code=" & SICCode & Environment.NewLine)
        For Each strI In indexes
            sb.Append(secName & "=Subset=" & strI & Environment.NewLine)
        Next
        For Each sF In strFields
            sb.Append(secName & "=" & sF & "=" _
                    & FormatNumber(myValues(sF).currentPSValue, 5) & Environment.NewLine)
        Next
        strI = Nothing
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Writes the full record in the format setField1 reads back: the sector line with denominators
    ''' and dates, then classification, selection, tickers, filing type, subsets, links and one line
    ''' per field. With boolSelectedOnly set, an unselected security produces "".
    ''' </summary>
    Public Function saveToFile(ByVal boolSelectedOnly As Boolean) As String
        Dim sb As Text.StringBuilder
        Dim xItem As comboBoxItems
        Dim xLabel As String
        Dim bString As String
        Dim xLink As List(Of comboBoxItems)
        Dim strI As String
        Dim xValue As Single
        If (boolSelectedOnly AndAlso isSelected <> "True") Then Return ""
        If (myValues Is Nothing) Then Return ""
        sb = New Text.StringBuilder
        bString = secName & "=Sector=" & sectorName
        bString &= "=Denominators="
        ' Denominator values are written with format N4 in serverCultureInfo, so each has four
        ' decimals plus any group separators that culture uses.
        For Each xLabel In denominators.Keys
            bString &= xLabel & "=" _
                 & denominators(xLabel).ToString("N4", serverCultureInfo) & "="
        Next
        bString &= "Period Ending=" & periodDate & "="
        bString &= "SEC Filing Date=" & filingDate
        ' Drops a trailing separator, which is left when the filing date text is empty.
        If (bString.EndsWith("=") And bString.Length > 2) Then
            bString = bString.Substring(0, bString.Length - 1)
        End If
        sb.Append(bString & Environment.NewLine)
        sb.Append(secName & "=Industry=" & industryName & Environment.NewLine)
        sb.Append(secName & "=SIC Code=" & SICCode & Environment.NewLine)
        sb.Append(secName & "=Selected=" & isSelected & Environment.NewLine)
        For Each strI In myTickerList.Keys
            sb.Append(secName & "=" & strI & "=" & myTickerList(strI) & Environment.NewLine)
        Next
        sb.Append(secName & "=Filing Type=" & filingType & Environment.NewLine)
        For Each bString In indexes
            sb.Append(secName & "=Subset=" & bString & Environment.NewLine)
        Next
        If (Not myLinks Is Nothing) Then
            ' Each link becomes a Header/Display/Link line whose pieces setWebLink reads back at
            ' index 2, index 4 and indexes 6 onward.
            For Each bString In myLinks.Keys
                xLink = myLinks(bString)
                For Each xItem In xLink
                    sb.Append(secName & "=Header=" & bString & "=" _
                        & "Display=" & xItem.strItem & "=" _
                        & "Link=" & xItem.strDescriptor & Environment.NewLine)
                Next
            Next
            xLink = Nothing
        End If
        For Each bString In myValues.Keys
            sb.Append(secName & "=" & bString & "=" & myValues(bString).currentPSValue.ToString("N4", serverCultureInfo))
            ' Only fields loaded with numerator data get the extra pieces, which setField reads
            ' back at indexes 4, 6 and 8.
            If (myValues(bString).hasRaw) Then
                sb.Append("=Numerator=" & myValues(bString).rawValue.ToString("N4", serverCultureInfo))
                sb.Append("=Denominator=" & myValues(bString).defDenom)
                sb.Append("=Scaling=" & myValues(bString).scaleValue)
            End If

            sb.Append(Environment.NewLine)

        Next
        xItem = Nothing
        bString = Nothing
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Writes a record straight to a file, overwriting it or appending according to boolAppend. The
    ''' output carries no denominators, dates or numerator data, so reloading it through setField1
    ''' leaves only the "Default" denominator and raw values equal to per-share values.
    ''' </summary>
    Public Sub saveToFileOLD(ByVal strFileName As String, ByVal boolAppend As Boolean, ByVal BoolSelectedOnly As Boolean)
        Dim mySR As System.IO.StreamWriter
        Dim xItem As comboBoxItems
        Dim xLink As List(Of comboBoxItems)
        Dim bString As String
        If (BoolSelectedOnly AndAlso isSelected <> "True") Then Exit Sub
        If (myValues Is Nothing) Then Exit Sub
        If (Not boolAppend) Then
            mySR = New System.IO.StreamWriter(strFileName, False)
        Else
            mySR = New System.IO.StreamWriter(strFileName, True)
        End If
        mySR.WriteLine(secName & "=Sector=" & sectorName)
        mySR.WriteLine(secName & "=Industry=" & industryName)
        mySR.WriteLine(secName & "=SIC Code=" & SICCode)
        mySR.WriteLine(secName & "=Selected=" & isSelected)
        For Each bString In myTickerList.Keys
            mySR.WriteLine(secName & "=" & bString & "=" & myTickerList(bString))
        Next
        mySR.WriteLine(secName & "=Filing Type=" & filingType)
        For Each bString In indexes
            mySR.WriteLine(secName & "=Subset=" & bString)
        Next
        If (Not myLinks Is Nothing) Then
            For Each bString In myLinks.Keys
                xLink = myLinks(bString)
                For Each xItem In xLink
                    mySR.WriteLine(secName & "=Header=" & bString & "=" _
                        & "Display=" & xItem.strItem & "=" _
                        & "Link=" & xItem.strDescriptor)
                Next
            Next
        End If
        For Each bString In myValues.Keys
            mySR.WriteLine(secName & "=" & bString & "=" & myValues(bString).currentPSValue.ToString("N4", serverCultureInfo))
        Next
        mySR.Close()
        xLink = Nothing
        xItem = Nothing
        bString = Nothing
    End Sub
    ''' <summary>
    ''' Creates or updates a field's default, type code and raw-need flag, and resets its raw value
    ''' to the default. The loop at the end of initializeDefaults sets the current and base
    ''' per-share values afterwards. The field is also registered in neededRawValues and
    ''' itemTypeList, which setField consults when fields are loaded.
    ''' </summary>
    Private Sub setDefaultValue(ByVal strFieldName As String, ByVal xValue As Single, ByVal itemType As Integer, ByVal needsRaw As Boolean)
        Dim xItem As secFieldItem
        If (myValues Is Nothing) Then myValues = New Dictionary(Of String, secFieldItem)
        If (Not myValues.ContainsKey(strFieldName)) Then
            xItem = New secFieldItem
            xItem.defaultValue = xValue
            xItem.itemType = itemType
            xItem.needsRaw = needsRaw
            xItem.rawValue = xValue
            xItem.hasRaw = False
            myValues.Add(strFieldName, xItem)
        Else
            xItem = myValues(strFieldName)
            xItem.defaultValue = xValue
            xItem.itemType = itemType
            xItem.needsRaw = needsRaw
            xItem.rawValue = xValue
            xItem.hasRaw = False
            myValues(strFieldName) = xItem
        End If
        ' Entries are added to these lists only when the name is absent, so building several
        ' securities does not duplicate them, and the first type code recorded for a field is
        ' kept.
        If (neededRawValues Is Nothing) Then neededRawValues = New List(Of String)
        If (needsRaw And Not neededRawValues.Contains(strFieldName)) Then
            neededRawValues.Add(strFieldName)
        End If
        If (itemTypeList Is Nothing) Then itemTypeList = New Dictionary(Of String, Integer)
        If (Not itemTypeList.ContainsKey(strFieldName)) Then itemTypeList.Add(strFieldName, itemType)

    End Sub

    ''' <summary>
    ''' Rebuilds the tree with one node per header and one child node per link. Node keys come from
    ''' a single running counter, so they stay unique across headers and children. Each child's Tag
    ''' holds its link after applyTickerRules has filled in a ticker, and header tags are empty. The
    ''' default links are used when no links were loaded.
    ''' </summary>
    Public Sub setLinks(ByVal tv As TreeView)
        Dim nCount As Integer
        Dim xItem As comboBoxItems
        Dim xLabel As String
        Dim xNode As TreeNode
        Dim xLink As List(Of comboBoxItems)
        If (myLinks Is Nothing) Then setDefaultLinks()
        nCount = 0
        tv.Nodes.Clear()
        For Each xLabel In myLinks.Keys
            nCount += 1
            tv.Nodes.Add(nCount.ToString, xLabel)
            xNode = tv.Nodes(nCount.ToString)
            xNode.Tag = ""
            xLink = myLinks(xLabel)
            For Each xItem In xLink
                nCount += 1
                xNode.Nodes.Add(nCount.ToString, xItem.strItem)
                xNode.Nodes(nCount.ToString).Tag = applyTickerRules(xItem.strDescriptor)
            Next
            xNode = Nothing
        Next
        ' Expands the first header and selects its first link, if it has one.
        If (tv.Nodes.Count > 0) Then
            tv.Nodes(0).Expand()
            If (tv.Nodes(0).Nodes.Count > 0) Then tv.SelectedNode = tv.Nodes(0).Nodes(0)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the ticker marker in a link. Each rule containing "#" is read as "match#x=type":
    ''' when the lowercased link contains the part before "#", the marker is replaced by the ticker
    ''' of that type, or by the preferred ticker when that type's value is empty. The part before
    ''' "#" is compared as written, so it must be lowercase to match.
    ''' </summary>
    Private Function applyTickerRules(ByVal strLink As String) As Object
        Dim strSplit() As String
        Dim strSplit2() As String
        Dim strRule As String
        If (tickerRules Is Nothing) Then setTickerRules()
        If (strLink.Contains("ftsftsfts") And Not tickerRules Is Nothing) Then
            ' Once a rule has replaced the marker, later rules no longer find it, so the first
            ' matching rule wins.
            For Each strRule In tickerRules
                strSplit = strRule.Split("#"c)
                If (strSplit.GetUpperBound(0) > 0) Then
                    If (strLink.ToLower.Contains(strSplit(0))) Then
                        strSplit2 = strSplit(1).Split("="c)
                        If (strSplit2.GetUpperBound(0) >= 1) Then
                            If (myTickerList.ContainsKey(strSplit2(1))) Then
                                If (myTickerList(strSplit2(1)) = "") Then
                                    strLink = strLink.Replace("ftsftsfts", myTickerList("Yahoo Ticker"))
                                Else
                                    strLink = strLink.Replace("ftsftsfts", myTickerList(strSplit2(1)))
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' Any marker still left, because no rule matched or the rule's type is unknown, is filled
        ' with the preferred ticker.
        If (strLink.ToLower.Contains("ftsftsfts")) Then
            strLink = strLink.Replace("ftsftsfts", myTickerList("Yahoo Ticker"))
        End If
        Return strLink
    End Function

    ''' <summary>
    ''' Builds three headers holding three, one and one links. setLinks uses these only when it
    ''' finds no links loaded.
    ''' </summary>
    Private Sub setDefaultLinks()
        Dim xLink As List(Of comboBoxItems)
        Dim xItem As comboBoxItems
        myLinks = New Dictionary(Of String, List(Of comboBoxItems))
        xLink = New List(Of comboBoxItems)

        xItem = New comboBoxItems
        xItem.strItem = "Company Search"
        xItem.strDescriptor = "http://www.sec.gov/edgar/searchedgar/companysearch.html"
        xLink.Add(xItem)
        xItem = New comboBoxItems
        xItem.strItem = "Most Recent Filings"
        xItem.strDescriptor = "http://www.sec.gov/cgi-bin/browse-edgar?action=getcurrent"
        xLink.Add(xItem)
        xItem = New comboBoxItems
        xItem.strItem = "Guide to Edgar"
        xItem.strDescriptor = "http://www.sec.gov/investor/pubs/edgarguide.htm"
        xLink.Add(xItem)
        myLinks.Add("SEC Edgar", xLink)

        xLink = New List(Of comboBoxItems)

        xItem = New comboBoxItems
        xItem.strItem = "Stock Research Wizard"
        xItem.strDescriptor = "http://moneycentral.msn.com/investor/research/wizards/SRW.asp"
        xLink.Add(xItem)
        myLinks.Add("MSN Money", xLink)

        xLink = New List(Of comboBoxItems)

        xItem = New comboBoxItems
        xItem.strItem = "Stock Research Center"
        xItem.strDescriptor = "http://biz.yahoo.com/r/"
        xLink.Add(xItem)

        myLinks.Add("Yahoo Finance", xLink)
    End Sub
    ''' <summary>
    ''' Seeds the demo record: classification, one placeholder index, a "Default" denominator at 1,
    ''' the demo ticker for every ticker type, and a default for every known field. setField only
    ''' keeps fields already in myValues, so this list decides which loaded fields are accepted,
    ''' apart from any that setImputedValue adds.
    ''' </summary>
    Private Sub initializeDefaults()
        Dim strTicker As String
        sectorName = "Demo Sector"
        industryName = "Demo Industry"
        SICCode = "1234"
        indexes = New List(Of String)
        indexes.Add("Demo Index")
        isSelected = "True"
        filingType = "10-K"
        denominators = New Dictionary(Of String, Single)
        denominators.Add("Default", 1)
        ' tickerTypes builds the ticker list if needed and returns a copy of its keys, so
        ' setTicker can change values inside this loop.
        For Each strTicker In tickerTypes()
            setTicker(strTicker, "IBM")
        Next
        setDefaultValue("Market Price", 120, 1, False)
        setDefaultValue("Annual Dividend", 4.5, 1, False)
        setDefaultValue("Growth Rate", 0.066, 2, False)
        setDefaultValue("Discount Rate", 0.1065, 2, False)
        setDefaultValue("Earnings Per Share", 10, 1, False)
        setDefaultValue("Book Value of Equity", 97.63, 1, True)
        setDefaultValue("Beta", 1.12, 2, False)
        setDefaultValue("Equity Premium", 0.06, 2, False)
        setDefaultValue("Risk Free Rate", 0.04, 2, False)
        setDefaultValue("Dividend Yield", 0.0244, 2, False)
        setDefaultValue("Bond Yield", 0.0542, 2, False)
        setDefaultValue("Volatility", 0.35, 2, False)
        setDefaultValue("Equity Volatility", 0.35, 2, False)
        setDefaultValue("Bond Maturity", 5, 2, False)
        setDefaultValue("Years in Stage 1", 10, 2, False)
        setDefaultValue("Stage 1 Growth Rate", 0.08, 2, False)
        setDefaultValue("Stage 2 Growth Rate", 0.05, 2, False)
        setDefaultValue("Stage 1 Discount Rate", 0.11, 2, False)
        setDefaultValue("Stage 2 Discount Rate", 0.1, 2, False)

        setDefaultValue("Stage 1 Beta", 1.12, 2, False)
        setDefaultValue("Stage 1 Risk Free Rate", 0.04, 2, False)
        setDefaultValue("Stage 1 Equity Premium", 0.06, 2, False)
        setDefaultValue("Stage 2 Risk Free Rate", 0.04, 2, False)
        setDefaultValue("Stage 2 Beta", 1.12, 2, False)
        setDefaultValue("Stage 2 Equity Premium", 0.06, 2, False)
        setDefaultValue("Stage 1 Dividend Yield", 0.0244, 2, False)
        setDefaultValue("Stage 1 Bond Yield", 0.0542, 2, False)
        setDefaultValue("Stage 1 Volatility", 0.35, 2, False)
        setDefaultValue("Stage 1 Bond Maturity", 5, 2, False)
        setDefaultValue("Stage 2 Dividend Yield", 0.0244, 2, False)
        setDefaultValue("Stage 2 Bond Yield", 0.0542, 2, False)
        setDefaultValue("Stage 2 Volatility", 0.35, 2, False)
        setDefaultValue("Stage 2 Bond Maturity", 5, 2, False)

        setDefaultValue("Free Cash Flow to Equity", 14, 2, True)
        setDefaultValue("Net Income", 10, 1, True)
        setDefaultValue("Add Depreciation and Amortization", 2.8, 1, True)
        setDefaultValue("Other Adjustments", 0, 1, True)
        setDefaultValue("Add Change in Principal Amounts", -1, 1, True)
        setDefaultValue("Less Capital Expenditures", 1, 1, True)
        setDefaultValue("Less Change in Working Capital", -1, 1, True)
        setDefaultValue("Free Cash Flow", 7965, 1, True)
        setDefaultValue("Capital Expenditures", -1, 1, True)
        setDefaultValue("Target Debt Ratio", 0.2, 1, False)

        setDefaultValue("Cash Flow from Operations", 16, 1, True)
        setDefaultValue("Interest Rate on Debt", 0.065, 2, False)
        setDefaultValue("Company Tax Rate", 0.3, 2, False)
        setDefaultValue("Total Assets", 83, 1, True)
        setDefaultValue("Asset Volatility", 0.25, 2, False)
        setDefaultValue("Face Value of Debt", 16, 2, True)
        setDefaultValue("Debt Maturity", 10, 2, False)
        setDefaultValue("Risk Free Interest Rate", 0.035, 2, False)
        setDefaultValue("Retained Earnings", 20.16, 1, True)
        setDefaultValue("Shareholders Equity", 17.345, 1, True)
        setDefaultValue("Total Liabilities", 55.7, 1, True)
        setDefaultValue("Sales", 73.359, 1, True)
        setDefaultValue("Year 1 Dividend", 2.5, 1, False)
        setDefaultValue("Comprehensive Income", 9.8, 1, True)

        setDefaultValue("Comprehensive Income 1", 10.9, 1, True)
        setDefaultValue("Comprehensive Income 2", 12.4, 1, True)
        setDefaultValue("Current Assets", 9.54, 1, True)
        setDefaultValue("Current Liabilities", 5.815, 1, True)
        setDefaultValue("Inventory", 2.248, 1, True)
        setDefaultValue("Receivables", 1.8006, 1, True)
        setDefaultValue("Payables", 1.2877, 1, True)
        setDefaultValue("Cost of Goods Sold", 11.924, 1, True)
        setDefaultValue("SG&A", 6.075, 1, True)
        setDefaultValue("Other", 3.026, 1, True)
        setDefaultValue("% Variable COGS", 0.75, 1, False)
        setDefaultValue("% Variable SG&A", 0.25, 1, False)
        setDefaultValue("% Variable Other", 0.075, 1, False)
        setDefaultValue("Interest Expense", 3, 1, True)
        setDefaultValue("Expected EPS", 9, 1, False)
        setDefaultValue("Other Comprehensive Income", 0, 1, True)

        setDefaultValue("Cash & Cash Equivalents", 7.1647, 1, True)
        setDefaultValue("Long-term Debt", 5, 1, True)
        setDefaultValue("Long-term Debt due within 1-year", 8.39, 1, True)
        setDefaultValue("Short-term borrowings", 0, 1, True)
        setDefaultValue("Net Operating Assets (previous year)", 9.47, 1, True)
        setDefaultValue("Net Cash provided by Operating Activities", 1.179, 1, True)
        setDefaultValue("Net Cash used in Investing Activities", -4.046, 1, True)
        setDefaultValue("Total Debt", 7, 1, True)

        setDefaultValue("Net Income (CO)", 7.23, 1, True)
        setDefaultValue("Tax Expense", 2.1, 1, True)

        ' setDefaultValue leaves per-share values alone, so this loop makes each default the
        ' starting current and base value of its field.
        For Each xField As String In myValues.Keys
            myValues(xField).currentPSValue = myValues(xField).defaultValue
            myValues(xField).basePSValue = myValues(xField).defaultValue
        Next
    End Sub

    ''' <summary>
    ''' Only the three exact names are recognised; any other name gives "".
    ''' </summary>
    Public Function getSecIndSIC(ByVal strfield As String) As String
        Select Case strfield
            Case "Industry"
                Return industryName
            Case "Sector"
                Return sectorName
            Case "SIC Code"
                Return SICCode
        End Select
        Return ""
    End Function


    ''' <summary>
    ''' Divides sales by total assets; the demo values give 73.359 / 83 = 0.88384.
    ''' </summary>
    Public ReadOnly Property getAssetTurnover() As String
        Get
            Dim xSales As Single, xTurnover As Single
            Dim xAssets As Single
            xSales = getValue("Sales")
            xAssets = getValue("Total Assets")
            If (xAssets <> 0) Then
                xTurnover = (xSales / xAssets)
                Return FormatNumber(xTurnover, 5)
            End If
            Return "N/A"
        End Get
    End Property
    ''' <summary>
    ''' EBIT here comes from getInterceptedValue as sales less cost of goods sold, SG&amp;A and
    ''' other. The demo values give 52.334 / 73.359 = 0.71339.
    ''' </summary>
    Public ReadOnly Property getOperatingProfitMargin() As String
        Get
            Dim xSales As Single
            Dim xEBIT As Single
            xSales = getValue("Sales")
            xEBIT = getValue("EBIT")
            If (xSales <> 0) Then
                Return FormatNumber(xEBIT / xSales, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' The demo values give (73.359 - 11.924) / 73.359 = 0.83746.
    ''' </summary>
    Public ReadOnly Property getGrossProfitMargin() As String
        Get
            Dim xSales As Single
            Dim xcogs As Single
            xSales = getValue("Sales")
            xcogs = getValue("Cost of Goods Sold")
            If (xSales <> 0) Then
                Return FormatNumber((xSales - xcogs) / xSales, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Divides EBIT by EBIT less interest. The demo values give 52.334 / (52.334 - 3) = 1.06081,
    ''' and the result is "N/A" when interest equals EBIT.
    ''' </summary>
    Public ReadOnly Property getDegFinLev() As String
        Get
            Dim xInterestExpense As Single
            Dim xEBIT As Single
            xInterestExpense = getValue("Interest Expense")
            xEBIT = getValue("EBIT")
            If (xEBIT - xInterestExpense <> 0) Then
                Return FormatNumber((xEBIT / (xEBIT - xInterestExpense)), 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Divides current assets by current liabilities; the demo values give 9.54 / 5.815 = 1.64058.
    ''' </summary>
    Public ReadOnly Property getCurrentRatio() As String
        Get
            Dim xCurLev As Single
            Dim xCurLiab As Single, xCash As Single, xRec As Single
            Dim xCurAssets As Single, xInventory As Single
            xCurLiab = getValue("Current Liabilities")
            xCash = getValue("Cash & Cash Equivalents")
            xRec = getValue("Receivables")
            xCurAssets = getValue("Current Assets")
            xInventory = getValue("Inventory")
            If (xCurLiab <> 0) Then
                xCurLev = (xCurAssets / xCurLiab)
                Return FormatNumber(xCurLev, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' The demo values give 16 / 17.345 = 0.92246.
    ''' </summary>
    Public ReadOnly Property getDebtEquityRatio() As String
        Get
            Dim xShEquity As Single, xDebtEquity As Single
            Dim xFaceDeb As Single
            xFaceDeb = getValue("Face Value of Debt")
            xShEquity = getValue("Shareholders Equity")
            If (xShEquity <> 0) Then
                xDebtEquity = (xFaceDeb / xShEquity)
                Return FormatNumber(xDebtEquity, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Divides EBT by EBIT, both computed by getInterceptedValue; the demo values give 49.334 /
    ''' 52.334 = 0.94268.
    ''' </summary>
    Public ReadOnly Property getInterestBurden() As String
        Get
            Dim xEarnBT As Single, xInterestBurden As Single
            Dim xEBIT As Single
            xEarnBT = getValue("EBT")
            xEBIT = getValue("EBIT")
            If (xEBIT <> 0) Then
                xInterestBurden = (xEarnBT / xEBIT)
                Return FormatNumber(xInterestBurden, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Divides contribution margin by EBIT, where each cost line contributes a variable share set
    ''' by its "% Variable" field. With the demo values, EBIT is 73.359 - 11.924 - 6.075 - 3.026 =
    ''' 52.334, variable costs are 8.943 + 1.51875 + 0.22695 = 10.6887, and the contribution is
    ''' 62.6703, giving about 1.1975.
    ''' </summary>
    Public ReadOnly Property getDegOperLev() As String
        Get
            Dim xEBIT As Single, xContribMargin As Single
            Dim xSales As Single, xCOGS As Single
            Dim xSGA As Single, xOther As Single
            xSales = getValue("Sales")
            xCOGS = getValue("Cost of Goods Sold")
            xSGA = getValue("SG&A")
            xOther = getValue("Other")
            xEBIT = xSales - xCOGS - xSGA - xOther
            Dim xCOGSVC As Single
            xCOGSVC = xCOGS * getValue("% Variable COGS")
            Dim xSGAVC As Single
            xSGAVC = xSGA * getValue("% Variable SG&A")
            Dim xOtherVC As Single
            xOtherVC = xOther * getValue("% Variable Other")
            xContribMargin = xSales - xCOGSVC - xSGAVC - xOtherVC
            If (xEBIT <> 0) Then
                Return FormatNumber(xContribMargin / xEBIT, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Divides contribution margin by EBIT less interest expense. EBIT is rebuilt as contribution
    ''' less the fixed part of each cost, which equals sales less all costs. With the demo values,
    ''' fixed costs are 2.981 + 4.55625 + 2.79905 = 10.3363 and EBIT is 52.334, so the result is
    ''' 62.6703 / 49.334, about 1.2703.
    ''' </summary>
    Public ReadOnly Property getDegTotalLev() As String
        Get
            Dim xSales As Single, xCOGS As Single, xSGA As Single
            Dim xOther As Single, xEBIT As Single
            Dim xContribMargin As Single, xCOGSVC As Single, xSGAVC As Single
            Dim xOtherVC As Single, xCOGSFixed As Single, xSGAFixed As Single
            Dim xOtherFixed As Single, xIntExp As Single
            xSales = getValue("Sales")
            xCOGS = getValue("Cost of Goods Sold")
            xSGA = getValue("SG&A")
            xOther = getValue("Other")
            xEBIT = xSales - xCOGS - xSGA - xOther
            xCOGSVC = xCOGS * getValue("% Variable COGS")
            xSGAVC = xSGA * getValue("% Variable SG&A")
            xOtherVC = xOther * getValue("% Variable Other")
            xContribMargin = xSales - xCOGSVC - xSGAVC - xOtherVC
            xCOGSFixed = xCOGS - xCOGSVC
            xSGAFixed = xSGA - xSGAVC
            xOtherFixed = xOther - xOtherVC
            xEBIT = xContribMargin - xCOGSFixed - xSGAFixed - xOtherFixed
            xIntExp = getValue("Interest Expense")
            Return ratio(xContribMargin, xEBIT - xIntExp)
        End Get
    End Property

    ''' <summary>
    ''' Shared division helper: formats the result to five decimals, and returns "N/A" instead when
    ''' the divisor is zero.
    ''' </summary>
    Private Function ratio(ByVal x1 As Single, ByVal X2 As Single) As String
        If (X2 <> 0) Then
            Return FormatNumber(x1 / X2, 5)
        End If
        Return "N/A"
    End Function

    ''' <summary>
    ''' The demo values give 120 / 10 = 12.00000.
    ''' </summary>
    Public ReadOnly Property getPERatio() As String
        Get
            Return ratio(getValue("Market Price"), getValue("Earnings Per Share"))
        End Get
    End Property
    ''' <summary>
    ''' The demo values give 120 / 73.359, about 1.6358.
    ''' </summary>
    Public ReadOnly Property getPriceSalesRatio() As String
        Get
            Return ratio(getValue("Market Price"), getValue("Sales"))
        End Get
    End Property
    ''' <summary>
    ''' Computes the same quotient as priceBook, but reads both values through getValue and uses
    ''' ratio. The demo values give 1.22913.
    ''' </summary>
    Public ReadOnly Property getPriceBookRatio() As String
        Get
            Return ratio(getValue("Market Price"), getValue("Book Value of Equity"))
        End Get
    End Property
    ''' <summary>
    ''' The demo values give 120 / 16 = 7.50000.
    ''' </summary>
    Public ReadOnly Property getPriceOperCFRatio() As String
        Get
            Return ratio(getValue("Market Price"), getValue("Cash Flow from Operations"))
        End Get
    End Property

    ''' <summary>
    ''' Works down one chain and returns as soon as it reaches the requested name, so each later
    ''' item reuses the earlier ones. With the demo values, operating assets are 83 - 7.1647 =
    ''' 75.8353 and operating liabilities are 55.7 - 5 - 8.39 - 0 = 42.31, so net operating assets
    ''' are 33.5253. Balance-sheet accruals are then 33.5253 - 9.47 = 24.0553, the average is
    ''' 21.49765 and the ratio is 1.11897. An unknown name gives "".
    ''' </summary>
    Public Function getQualityOfEarnings(ByVal strField As String) As String
        Dim xNOA As Single, xOL As Single, xCash As Single, xOA As Single
        Dim xAggAccrualBS As Single, xTL As Single, xAvgNOA As Single
        Dim xLTD As Single, xSTB As Single, xSTD As Single, xOprAcc As Single, xNIncome As Single
        Dim xTA As Single, xNOAPY As Single, xAccrualRatioBS As String, xNCash As Single
        Dim xINVCash As Single, xAggAccrualCF As Single, xAccrualRatCF As String

        xTA = getValue("Total Assets")
        xCash = getValue("Cash & Cash Equivalents")
        xOA = xTA - xCash

        If (strField = "Operating Assets") Then Return FormatNumber(xOA, 5)
        xTL = getValue("Total Liabilities")
        xLTD = getValue("Long-term Debt")
        xSTD = getValue("Long-term Debt due within 1-year")
        xSTB = getValue("Short-term borrowings")
        xOL = xTL - xLTD - xSTD - xSTB
        If (strField = "Operating Liabilities") Then Return FormatNumber(xOL, 5)

        xNOA = xOA - xOL
        If (strField = "Net Operating Assets") Then Return FormatNumber(xNOA, 5)
        xNOAPY = getValue("Net Operating Assets (previous year)")
        xAggAccrualBS = xNOA - xNOAPY
        If (strField = "Aggregate Accruals (Balance Sheet)") Then Return FormatNumber(xAggAccrualBS, 5)
        xAvgNOA = 0.5 * (xNOA + xNOAPY)
        If (strField = "Average Net Operating Assets") Then Return FormatNumber(xAvgNOA, 5)
        If (strField = "Accrual Ratio (Balance Sheet)") Then Return ratio(xAggAccrualBS, xAvgNOA)

        ' Cash-flow accruals also subtract investing cash. The demo values give 10 - 1.179 -
        ' (-4.046) = 12.867, which over the same average gives 0.59853.
        xNIncome = getValue("Net Income")
        xNCash = getValue("Net Cash provided by Operating Activities")
        xINVCash = getValue("Net Cash used in Investing Activities")
        xAggAccrualCF = xNIncome - xNCash - xINVCash
        If (strField = "Aggregate Accruals (Cash Flow)") Then Return FormatNumber(xAggAccrualCF, 5)
        If (strField = "Accrual Ratio (Cash Flow Statement)") Then Return ratio(xAggAccrualCF, xAvgNOA)

        Return ""
    End Function


    ''' <summary>
    ''' Adds days in inventory and days of receivables, then subtracts days of payables, each
    ''' computed as 365 over a turnover. The demo values give 365 / (11.924 / 2.248) = 68.81, 365 /
    ''' (73.359 / 1.8006) = 8.96 and 365 / (11.924 / 1.2877) = 39.42, about 38.35 in total. A zero
    ''' inventory, receivables or payables figure leaves its term out.
    ''' </summary>
    Public ReadOnly Property getCashConversion() As String
        Get
            Dim xCashConvert As Single
            Dim xTempTurn As Single
            Dim xSales As Single, xINV As Single, xCOGS As Single

            xSales = getValue("Sales")
            xINV = getValue("Inventory")
            xCOGS = getValue("Cost of Goods Sold")
            If (xINV <> 0) Then
                xINV = xCOGS / xINV
                xCashConvert = (365 / xINV)
            Else
                xINV = 0
                xCashConvert = 0
            End If
            xINV = getValue("Receivables")
            If (xINV <> 0) Then
                xINV = xSales / xINV
                xCashConvert += (365 / xINV)
            Else
                xINV = 0
            End If
            xINV = getValue("Payables")
            If (xINV <> 0) Then
                xINV = xCOGS / xINV
                xCashConvert -= (365 / xINV)
            Else
                xINV = 0
            End If

            Return FormatNumber(xCashConvert, 5)
        End Get
    End Property

    ''' <summary>
    ''' The demo values give 73.359 / 1.8006, about 40.742.
    ''' </summary>
    Public ReadOnly Property getReceivables_Turnover() As String
        Get
            Dim xSales As Single
            Dim xREC As Single
            xSales = getValue("Sales")
            xREC = getValue("Receivables")
            Return ratio(xSales, xREC)
        End Get
    End Property

    Public ReadOnly Property getPayables_Turnover() As String
        Get
            Dim xCOGS As Single, xPAY As Single
            xCOGS = getValue("Cost of Goods Sold")
            xPAY = getValue("Payables")
            If (xPAY <> 0) Then
                Return FormatNumber(xCOGS / xPAY, 5)
            Else
                Return "N/A"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Only positive sales give a margin; zero or negative sales give "N/A". The demo values give
    ''' 10 / 73.359 = 0.13632.
    ''' </summary>
    Public ReadOnly Property getProfitMargin() As String
        Get
            Dim xNIncome As Single, xProfMargin As Single
            Dim xSales As Single

            xNIncome = getValue("Net Income")
            xSales = getValue("Sales")
            If (xSales > 0) Then
                xProfMargin = (xNIncome / xSales)
                Return FormatNumber(xProfMargin, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Divides assets by equity; the demo values give 83 / 17.345 = 4.78524.
    ''' </summary>
    Public ReadOnly Property getFinLev() As String
        Get
            Dim xShEquity As Single, xFinLev As Single
            Dim xAssets As Single

            xShEquity = getValue("Shareholders Equity")
            xAssets = getValue("Total Assets")
            If (xShEquity <> 0) Then
                xFinLev = (xAssets / xShEquity)
                Return FormatNumber(xFinLev, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' The demo values give 10 / 83 = 0.12048.
    ''' </summary>
    Public ReadOnly Property getROA() As String
        Get
            Dim sIncome As Single, xROA As Single, xAssets As Single

            sIncome = getValue("Net Income")
            xAssets = getValue("Total Assets")
            If (xAssets <> 0) Then
                xROA = (sIncome / xAssets)
                Return FormatNumber(xROA, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Subtracts from one the payout computed in getInterceptedValue; the demo values give 1 - 0.45
    ''' = 0.55000.
    ''' </summary>
    Public ReadOnly Property getRetentionRatio() As String
        Get
            Return FormatNumber(1 - getValue("Dividend Payout Ratio"), 5)
        End Get
    End Property

    ''' <summary>
    ''' The demo values give 11.924 / 2.248 = 5.30427.
    ''' </summary>
    Public ReadOnly Property getInventory_Turnover() As String
        Get
            Dim xCOGS As Single, xIT As Single, xInventory As Single
            xCOGS = getValue("Cost of Goods Sold")
            xInventory = getValue("Inventory")
            If (xInventory <> 0) Then
                xIT = xCOGS / xInventory
                Return FormatNumber(xIT, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' The demo values give 10 / 17.345 = 0.57654.
    ''' </summary>
    Public ReadOnly Property getROE() As String
        Get
            Dim xNIncome As Single, xROE As Single, xSEquity As Single
            xNIncome = getValue("Net Income")
            xSEquity = getValue("Shareholders Equity")
            If (xSEquity <> 0) Then
                xROE = xNIncome / xSEquity
                Return FormatNumber(xROE, 5)
            End If
            Return "N/A"
        End Get
    End Property

    ''' <summary>
    ''' Raw-value counterpart of getValue. A few names are computed from the raw values of their
    ''' parts, with EBT and EBITDA recursing through EBIT. Other names return the stored raw value,
    ''' and unknown names return 0. With the demo raw values, EBIT is 52.334, EBT 49.334 and EBITDA
    ''' 55.134.
    ''' </summary>
    Public Function getRawValue(ByVal strFieldName As String) As Single
        Dim xTurn As Single, xINV As Single
        Dim xCA As Single, xCL As Single
        Dim xEBIT As Single, xCOGS As Single, xSGA As Single, xOTH As Single
        Dim xEBT As Single, xInterestExp As Single
        Dim xEBITDA As Single, xDA As Single
        Dim rawVal As Single

        strFieldName = Trim(strFieldName)
        Select Case strFieldName
            Case "Inventory Turnover"
                xCOGS = getRawValue("Cost of Goods Sold")
                xINV = getRawValue("Inventory")
                If (xINV <> 0) Then
                    xTurn = xCOGS / xINV
                    Return xTurn
                End If
                Return 0
            Case "Net Working Capital"
                xCA = getRawValue("Current Assets")
                xCL = getRawValue("Current Liabilities")
                Return xCA - xCL
            Case "EBIT"
                xEBIT = getRawValue("Sales")
                xEBIT -= getRawValue("Cost of Goods Sold")
                xEBIT -= getRawValue("SG&A")
                xEBIT -= getRawValue("Other")
                Return xEBIT
            Case "EBT"
                xEBT = getRawValue("EBIT")
                xInterestExp = getRawValue("Interest Expense")
                Return xEBT - xInterestExp
            Case "EBITDA"
                xEBITDA = getRawValue("EBIT")
                xDA = getRawValue("Add Depreciation and Amortization")
                Return xEBITDA + xDA
            Case Else
                If (myValues Is Nothing OrElse Not myValues.ContainsKey(strFieldName)) Then Return 0
                rawVal = myValues(strFieldName).rawValue

        End Select
        Return rawVal
    End Function

    ''' <summary>
    ''' An unknown field reports "Default".
    ''' </summary>
    Public Function getDefDenomName(ByVal strFieldName As String) As String
        strFieldName = Trim(strFieldName)
        If (myValues Is Nothing OrElse Not myValues.ContainsKey(strFieldName)) Then Return "Default"
        Return myValues(strFieldName).defDenom
    End Function

    Public Function getBaseDefDenomName(ByVal strFieldName As String) As String
        strFieldName = Trim(strFieldName)
        If (myValues Is Nothing OrElse Not myValues.ContainsKey(strFieldName)) Then Return "Default"
        Return myValues(strFieldName).baseDefDenom
    End Function

    ''' <summary>
    ''' Looks up the divisor for the field's current denominator name. It falls back to 1 when the
    ''' field, the dictionary or the name is missing, so the per-share value stays unscaled in those
    ''' cases.
    ''' </summary>
    Public Function getDefDenomValue(ByVal strFieldName As String) As Single
        Dim xItem As secFieldItem
        strFieldName = Trim(strFieldName)
        If (myValues Is Nothing OrElse Not myValues.ContainsKey(strFieldName)) Then Return 1
        If (denominators Is Nothing) Then Return 1
        xItem = myValues(strFieldName)
        If (xItem.defDenom IsNot Nothing AndAlso denominators.ContainsKey(xItem.defDenom)) Then
            Return denominators(xItem.defDenom)
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Maps each denominator name to its position in the dictionary's enumeration order, starting
    ''' at 0.
    ''' </summary>
    Public Function getDenominatorList() As Dictionary(Of String, Integer)
        Dim sDenomList As Dictionary(Of String, Integer)
        Dim n As Integer, i As Integer
        sDenomList = New Dictionary(Of String, Integer)
        For n = 0 To denominators.Count - 1
            sDenomList.Add(denominators.Keys(n), n)
        Next
        Return sDenomList
    End Function
    ''' <summary>
    ''' Returns the names joined with commas, such as "Default,Shares".
    ''' </summary>
    Public Function getDenominatorNames() As String
        If (denominators Is Nothing) Then Return ""
        Return String.Join(",", denominators.Keys.ToArray)
    End Function
    ''' <summary>
    ''' An unknown name gives 1, the neutral divisor.
    ''' </summary>
    Public Function getDenominatorValue(ByVal strDenomName As String) As Single
        If (denominators Is Nothing OrElse Not denominators.ContainsKey(strDenomName)) Then Return 1
        Return denominators(strDenomName)
    End Function
    ''' <summary>
    ''' Computes ratios and subtotals on each read from current per-share values, recursing through
    ''' getValue for EBIT and the debt/equity ratio. Single.NaN signals that a name is not computed,
    ''' which lets getValue fall back to the stored entry.
    ''' </summary>
    Private Function getInterceptedValue(ByVal strFieldName As String) As Single
        Dim xEBITDA As Single, xDA As Single, xEBIT As Single, xEBT As Single, xInterestExp As Single, xcogs As Single
        Dim xLiabRatio As Single, xDebtEqRatio As Single, xTurn As Single, xINV As Single, xDebt As Single, xInterest As Single, xShEq As Single
        Dim xNIncome As Single, xNAV As Single, xDiv As Single, xROA As Single, xCA As Single, xLTD As Single, xCL As Single, xAssets As Single
        Dim xSales As Single, xPM As Single, xLev As Single, xNWC As Single, xEarnBT As Single, xTA As Single
        Select Case strFieldName
            ' The demo values give 4.5 / 10 = 0.45.
            Case "Dividend Payout Ratio"
                xNIncome = myValues("Net Income").currentPSValue
                If (xNIncome <> 0) Then
                    xDiv = myValues("Annual Dividend").currentPSValue
                    Return xDiv / xNIncome
                End If
                Return 0
            Case "Inventory Turnover"
                xcogs = getValue("Cost of Goods Sold")
                xINV = getValue("Inventory")
                If (xINV <> 0) Then
                    Return xcogs / xINV
                End If
                Return 0
            Case "Debt Equity Ratio"
                xDebt = getValue("Face Value of Debt")
                xShEq = getValue("Shareholders Equity")
                If (xShEq <> 0) Then
                    Return xDebt / xShEq
                End If
                Return 0
            Case "Debt Ratio"
                ' Gives debt over debt plus equity, expressed through the debt/equity ratio. The
                ' demo values give 0.92246 / 1.92246 = 0.47983.
                xDebtEqRatio = getValue("Debt Equity Ratio")
                Return xDebtEqRatio / (1 + xDebtEqRatio)
            Case "Net Profit Margin"
                ' Uses the "Net Income (CO)" field rather than "Net Income"; the demo values give
                ' 7.23 / 73.359 = 0.09856.
                xNIncome = getValue("Net Income (CO)")
                xSales = getValue("Sales")
                If (xSales <> 0) Then
                    Return xNIncome / xSales
                End If
                Return 0
            Case "Financial Leverage Multiplier"
                xAssets = getValue("Total Assets")
                xShEq = getValue("Shareholders Equity")
                If (xShEq <> 0) Then
                    Return xAssets / xShEq
                End If
                Return 0

            Case "Net Working Capital"
                xCA = getValue("Current Assets")
                xCL = getValue("Current Liabilities")
                Return xCA - xCL
            Case "Long Term Debt Ratio"
                xLTD = getValue("Long-term Debt")
                xShEq = getValue("Shareholders Equity")
                If (xShEq <> 0) Then
                    Return xLTD / xShEq
                End If
                Return 0
            Case "EBIT"
                xEBIT = getValue("Sales")
                xEBIT -= getValue("Cost of Goods Sold")
                xEBIT -= getValue("SG&A")
                xEBIT -= getValue("Other")
                Return xEBIT
            Case "EBT"
                xEBT = getValue("EBIT")
                xInterestExp = getValue("Interest Expense")
                Return xEBT - xInterestExp
            Case "EBITDA"
                xEBITDA = getValue("EBIT")
                xDA = getValue("Add Depreciation and Amortization")
                Return xEBITDA + xDA
        End Select
        Return Single.NaN
    End Function

    ''' <summary>
    ''' Computed names are checked first, so they shadow any stored entry of the same name, and
    ''' replaceValue on such a name does not change what this returns. Unknown names give 0.
    ''' </summary>
    Public Function getValue(ByVal strFieldName As String) As Single
        Dim out As Single
        strFieldName = Trim(strFieldName)
        out = getInterceptedValue(strFieldName)
        If Not Single.IsNaN(out) Then Return out
        If (myValues Is Nothing OrElse Not myValues.ContainsKey(strFieldName)) Then Return 0
        Return myValues(strFieldName).currentPSValue
    End Function

    ''' <summary>
    ''' Returns the imputed value only while setImputedValue has flagged the field with -1.
    ''' Otherwise it returns the current per-share value, and 0 for an unknown field.
    ''' </summary>
    Public Function getImputedValue(ByVal strFieldName As String) As Single
        Dim xItem As secFieldItem
        strFieldName = Trim(strFieldName)
        If (myValues Is Nothing OrElse Not myValues.ContainsKey(strFieldName)) Then Return 0
        xItem = myValues(strFieldName)
        If (xItem.isImputed = -1) Then
            Return xItem.imputedValue
        Else
            Return xItem.currentPSValue
        End If
    End Function

    ''' <summary>
    ''' May create a field that holds only an imputed value. That field then appears in getFieldList
    ''' and in saved output like any other.
    ''' </summary>
    Public Sub setImputedValue(ByVal strFieldName As String, ByVal xValue As Single)
        Dim xItem As secFieldItem
        strFieldName = Trim(strFieldName)
        If (myValues Is Nothing) Then myValues = New Dictionary(Of String, secFieldItem)
        If (Not myValues.ContainsKey(strFieldName)) Then
            xItem = New secFieldItem
            xItem.imputedValue = xValue
            xItem.isImputed = -1
            myValues.Add(strFieldName, xItem)
        Else
            xItem = myValues(strFieldName)
            xItem.imputedValue = xValue
            xItem.isImputed = -1
            myValues(strFieldName) = xItem
        End If

    End Sub
    ''' <summary>
    ''' Default indexer: obj(field) = x sets the field's raw value. A name not found in myValues is
    ''' tried through textMapping before giving up. The per-share value is left alone until
    ''' recalcPerShareValue runs.
    ''' </summary>
    Default Public WriteOnly Property replaceRawValue(ByVal strFieldName As String) As Single
        Set(ByVal value As Single)
            Dim xItem As secFieldItem
            strFieldName = Trim(strFieldName)
            If (myValues Is Nothing) Then Exit Property
            If (Not myValues.ContainsKey(strFieldName) AndAlso textMapping.ContainsKey(strFieldName)) Then
                strFieldName = textMapping(strFieldName)
            End If
            If Not myValues.ContainsKey(strFieldName) Then Exit Property
            xItem = myValues(strFieldName)
            If (xItem.rawValue <> value) Then
                xItem.rawValue = value
                myValues(strFieldName) = xItem
            End If


        End Set
    End Property
    ''' <summary>
    ''' Sets the current per-share value to the raw value over the field's denominator, treating a
    ''' zero divisor as 1. For example, a raw value of 7965 under a denominator of 1000 gives 7.965;
    ''' under "Default" it stays 7965.
    ''' </summary>
    Public Sub recalcPerShareValue(ByVal strFieldName As String)
        Dim xItem As secFieldItem, xDenom As Single
        Dim rawSingle As Single
        If (myValues Is Nothing) Then Exit Sub
        If (Not myValues.ContainsKey(strFieldName) AndAlso textMapping.ContainsKey(strFieldName)) Then
            strFieldName = textMapping(strFieldName)
        End If
        If Not myValues.ContainsKey(strFieldName) Then Exit Sub
        rawSingle = getRawValue(strFieldName)
        xDenom = getDefDenomValue(strFieldName)
        If (xDenom = 0) Then xDenom = 1
        xItem = myValues(strFieldName)
        xItem.currentPSValue = rawSingle / xDenom
        myValues(strFieldName) = xItem
    End Sub

    ''' <summary>
    ''' Sets the current per-share value directly, leaving raw and base values alone. A later
    ''' recalcPerShareValue overwrites it from the raw value.
    ''' </summary>
    Public WriteOnly Property replaceValue(ByVal strFieldName As String) As Single

        Set(ByVal value As Single)
            Dim xItem As secFieldItem
            strFieldName = Trim(strFieldName)
            If (myValues Is Nothing) Then Exit Property
            If (Not myValues.ContainsKey(strFieldName) AndAlso textMapping.ContainsKey(strFieldName)) Then
                strFieldName = textMapping(strFieldName)
            End If
            If Not myValues.ContainsKey(strFieldName) Then Exit Property
            xItem = myValues(strFieldName)
            If (xItem.currentPSValue <> value) Then
                xItem.currentPSValue = value
                myValues(strFieldName) = xItem


            End If


        End Set

    End Property
    ''' <summary>
    ''' Returns a new list of field names, so callers can change values while iterating it.
    ''' </summary>
    Public ReadOnly Property getFieldList() As ArrayList
        Get

            Return New ArrayList(myValues.Keys)
        End Get
    End Property

    ''' <summary>
    ''' initializeDefaults runs before initTickers, and initTickers rebuilds the ticker dictionary
    ''' from scratch. The demo tickers set by initializeDefaults therefore remain only when there
    ''' are no ticker rules; with rules, every type starts empty.
    ''' </summary>
    Public Sub New()
        myValues = New Dictionary(Of String, secFieldItem)
        initializeDefaults()
        initTickers()
    End Sub

End Class
