''' <summary>
''' Defines label text for the inputs of several valuation models and builds two tables mapping
''' integer keys to those labels. Callers must run setRTColumns before reading rtStockCols or
''' rtCurrencyCols, since both stay Nothing until then. The currency table holds keys 10 to 13 and
''' the stock table keys 11 to 81 with no gaps. Labels repeat across stock keys, so the tables work
''' only from key to label.
''' </summary>
Module modValTutDataSet


	''' <summary>
	''' Both tables use keys 11 to 13 with different labels, for example 11 gives the Fama-French
	''' equity premium label in rtCurrencyCols but Beta in rtStockCols, so the table consulted
	''' decides the meaning.
	''' </summary>
	Public rtStockCols, rtCurrencyCols As Hashtable
    ''' <summary>
    ''' These strings are both the label text and the values stored in the tables, so editing one
    ''' changes what every lookup of its keys returns.
    ''' </summary>
    Public Const cTextStockName As String = "Stock Name"
    Public Const cTextIndustry As String = "Industry"
    Public Const cTextSector As String = "Sector"
    Public Const cTextSICCode As String = "SIC Code"
    Public Const cTextYahooTicker As String = "Yahoo Ticker"
    Public Const cTextFilingType As String = "Filing Type"

    Public Const cTextEquityPrem As String = "Equity Premium"
    Public Const cTextRiskFree As String = "Risk Free Rate"
	Public Const cTextBeta As String = "Beta"

    Public Const cTextDividend As String = "Annual Dividend"
    Public Const cTextGrowthRate As String = "Growth Rate"
    Public Const cTextDiscountRate As String = "Discount Rate"

	Public Const cTextGrowthRate1 As String = "Stage 1 Growth Rate"
	Public Const cTextGrowthRate2 As String = "Stage 2 Growth Rate"
	Public Const cTextDiscountRate1 As String = "Stage 1 Discount Rate"
	Public Const cTextDiscountRate2 As String = "Stage 2 Discount Rate"
	Public Const cTextYears1 As String = "Years in Stage 1"

    Public Const cTextFCFE As String = "Free Cash Flow to Equity"
	Public Const cTextBV As String = "Book Value of Equity"
    Public Const cTextNetIncome As String = "Net Income"
	Public Const cTextEPS As String = "Earnings Per Share"
	Public Const cTextPayout As String = "Dividend Payout Ratio"


	'Merton Model
    Public Const cTextAssets As String = "Total Assets"
    Public Const cTextAssetVol As String = "Asset Volatility"
	Public Const cTextEquityVolatility As String = "Equity Volatility"
	Public Const cTextDebt As String = "Face Value of Debt"
    Public Const cTextDebtMaturity As String = "Debt Maturity"
    Public Const cTextInterestRate As String = "Risk Free Interest Rate"

    '2-Stage MCPM Model
    Public Const cTextDivYield As String = "Dividend Yield"
    Public Const cTextBondYield As String = "Bond Yield"
    Public Const cTextTerm As String = "Bond Maturity"
    Public Const cTextVolatility As String = "Volatility"

    'RT Data
    Public Const cTextY1Div As String = "Year 1 Dividend"
    Public Const cTextCEPS As String = "Comprehensive Income"
    Public Const cTextCEPS1 As String = "Comprehensive Income 1"
    Public Const cTextCEPS2 As String = "Comprehensive Income 2"
    Public Const cTextLiabilities As String = "Total Liabilities"
    Public Const cTextShareholdersEquity As String = "Shareholders Equity"
    Public Const cTextSales As String = "Sales"

	Public Const cTextExpectedReturn As String = "Expected Return"
	Public Const cTextStockVolatility As String = "Stock Volatility"
    Public Const cTextNetWorkingCapital As String = "Net Working Capital"
    Public Const cTextRetainedEarnings As String = "Retained Earnings"
    Public Const cTextEBIT As String = "EBIT"
    Public Const cTextFFEqPrem As String = "Fama-French Equity Premium"
    Public Const cTextFFSMBPrem As String = "Fama-French SMB Premium"
    Public Const cTextFFHMLPrem As String = "Fama-French HML Premium"
    Public Const cTextFFBeta As String = "Fama-French Equity Beta"
    Public Const cTextSMBBeta As String = "Fama-French SMB Beta"
    Public Const cTextHMLBeta As String = "Fama-French HML Beta"

	''' <summary>
	''' Each call replaces both tables with new instances, so a repeated call discards the old
	''' contents instead of failing on the duplicate keys that Hashtable.Add rejects.
	''' </summary>
	Public Sub setRTColumns()
		rtCurrencyCols = New Hashtable
		' Keys are boxed Integer values; a lookup must also pass an Integer, because a Long or
		' Short with the same number does not compare equal and returns Nothing.
		rtCurrencyCols.Add(10, cTextEquityPrem)
		rtCurrencyCols.Add(11, cTextFFEqPrem)
		rtCurrencyCols.Add(12, cTextFFSMBPrem)
		rtCurrencyCols.Add(13, cTextFFHMLPrem)
		
		rtStockCols = New Hashtable
		' Stock keys run from 11 to 81 in steps of one, giving 71 entries.
		rtStockCols.Add(11, cTextBeta)
		rtStockCols.Add(12, cTextStockVolatility)
		rtStockCols.Add(13, cTextExpectedReturn)
		rtStockCols.Add(14, cTextDividend)
		rtStockCols.Add(15, cTextGrowthRate)
		rtStockCols.Add(16, cTextDiscountRate)
		' Key 17 repeats the label of key 14; the dividend label appears under keys 14, 17, 30, 41
		' and 81.
		rtStockCols.Add(17, cTextDividend)
		rtStockCols.Add(18, cTextYears1)
		rtStockCols.Add(19, cTextGrowthRate1)
		rtStockCols.Add(20, cTextGrowthRate2)
		rtStockCols.Add(21, cTextDiscountRate1)
		rtStockCols.Add(22, cTextDiscountRate2)
		rtStockCols.Add(23, cTextFCFE)
		' Keys 24 to 28 repeat the stage labels of keys 18 to 22, so a stage label alone does not
		' identify its key.
		rtStockCols.Add(24, cTextYears1)
		rtStockCols.Add(25, cTextGrowthRate1)
		rtStockCols.Add(26, cTextGrowthRate2)
		rtStockCols.Add(27, cTextDiscountRate1)
		rtStockCols.Add(28, cTextDiscountRate2)
		rtStockCols.Add(29, cTextBV)
		rtStockCols.Add(30, cTextDividend)
		rtStockCols.Add(31, cTextY1Div)
		rtStockCols.Add(32, cTextCEPS)
		rtStockCols.Add(33, cTextCEPS1)
		rtStockCols.Add(34, cTextCEPS2)
		rtStockCols.Add(35, cTextYears1)
		rtStockCols.Add(36, cTextGrowthRate1)
		rtStockCols.Add(37, cTextGrowthRate2)
		rtStockCols.Add(38, cTextDiscountRate1)
		rtStockCols.Add(39, cTextDiscountRate2)
        rtStockCols.Add(40, cTextPayout)

		' Keys 41 to 51 carry the same eleven labels in the same order as keys 30 to 40, so key n
		' here matches key n minus 11, for example 46 and 35 both give the stage 1 years label.
		rtStockCols.Add(41, cTextDividend)
		rtStockCols.Add(42, cTextY1Div)
		rtStockCols.Add(43, cTextCEPS)
		rtStockCols.Add(44, cTextCEPS1)
		rtStockCols.Add(45, cTextCEPS2)
		rtStockCols.Add(46, cTextYears1)
		rtStockCols.Add(47, cTextGrowthRate1)
		rtStockCols.Add(48, cTextGrowthRate2)
		rtStockCols.Add(49, cTextDiscountRate1)
		rtStockCols.Add(50, cTextDiscountRate2)
        rtStockCols.Add(51, cTextPayout)

		rtStockCols.Add(52, cTextAssets)
		rtStockCols.Add(53, cTextAssetVol)
		rtStockCols.Add(54, cTextDebt)
		rtStockCols.Add(55, cTextDebtMaturity)
		rtStockCols.Add(56, cTextInterestRate)
        rtStockCols.Add(57, cTextBondYield)
        rtStockCols.Add(58, cTextDivYield)
        rtStockCols.Add(59, cTextVolatility)
		rtStockCols.Add(60, cTextTerm)
        rtStockCols.Add(61, cTextAssets)
        rtStockCols.Add(62, cTextNetWorkingCapital)
        rtStockCols.Add(63, cTextRetainedEarnings)
        rtStockCols.Add(64, cTextEBIT)
        rtStockCols.Add(65, cTextShareholdersEquity)
        rtStockCols.Add(66, cTextLiabilities)
        rtStockCols.Add(67, cTextSales)
        rtStockCols.Add(68, cTextFFBeta)
        rtStockCols.Add(69, cTextSMBBeta)
        rtStockCols.Add(70, cTextHMLBeta)

        ' Keys 71 to 73 are the only entries that use the stock description labels from the top of
        ' the constant list.
        rtStockCols.Add(71, cTextSICCode)
        rtStockCols.Add(72, cTextIndustry)
        rtStockCols.Add(73, cTextSector)

        ' Of keys 74 to 81 only 76 and 79 bring labels not mapped at a lower key, net income and
        ' earnings per share; the rest repeat earlier ones, such as total assets at 52.
        rtStockCols.Add(74, cTextAssets)
        rtStockCols.Add(75, cTextLiabilities)
        rtStockCols.Add(76, cTextNetIncome)
        rtStockCols.Add(77, cTextShareholdersEquity)
        rtStockCols.Add(78, cTextSales)
        rtStockCols.Add(79, cTextEPS)
        rtStockCols.Add(80, cTextBV)
        rtStockCols.Add(81, cTextDividend)
	End Sub

End Module
