Imports System.Globalization

''' <summary>
''' Shared constants and tables for client and server: 1-based file column numbers, 0-based trade
''' message fields, message header strings, and the security type tables filled by
''' initializeCommonVariables.
''' </summary>
Module modRTCommon
    'Constants

    ''' <summary>
    ''' Text to indicate that the associated order online trading attempt is rejected due to insufficient cash
    ''' </summary>
    Public cTextInsufficientCash As String = "You do not have enough cash "
    Public boolReportClientError As Boolean = True
    Public Const strClientVersion As String = "4.0.0.4"

    Public Const strServerVersion As String = "4.0.0.5"
    Public Const cMaxPortfolioItems As Integer = 15
    Public Const strRateConventionAct360 As String = "Actual/360"
    Public Const strRateConventionAct365 As String = "Actual/365"
    Public Const strRateConventionDaily As String = "Daily"
    Public Const strRateConventionWeekly As String = "Weekly"
    Public Const strRateConventionMonthly As String = "Monthly"
    Public Const strRateConventionQuarterly As String = "Quarterly"
    Public Const strRateConventionAnnual As String = "Annual"
    Public Const strRateConventionContinuous As String = "Continuous"

    'Enumeration with multiple hidden header values (all labeled c_Header...)

    'Message will be stored to session by type (c_HeaderSession...)
    'Note that multiple cases can exist and will be separated by case title
    'All case titles will be capitalized and no special character is used ("garreria_client")
    Public Const cHeaderSessionMessage As String = "sessionmessage"
    ''' <summary>
    ''' Session header values mix letter case ("sessionmessage" versus "sessionMMV"). Keep each
    ''' value exactly as written.
    ''' </summary>
    Public Const cHeaderSessionMMValues As String = "sessionMMV"
    Public Const cHeaderSessionMVHist As String = "sessionMV"
    Public Const cHeaderSessionPosition As String = "sessionPosition"
    Public Const cHeaderSessionDiscTraders As String = "sessionDisc"
    Public Const cHeaderSessionConnectedList As String = "sessionConnectedList" 'in FTSSHare list of connect traders
    Public Const cHeaderSessionInformation As String = "sessionInfo"

    'Trader engine keeps a list of connected trader name with respective session type
    'first item goes with session0, 2nd item with session1, etc.  Trader username is
    'separated by "/" from session type

    'Following represent trader types
    Public Const cTraderTypeTrader As String = "trader"
    Public Const cTraderTypeMod As String = "moderator"
    ''' <summary>
    ''' "sessiontrader" and "sessionmoderator" contain "trader" and "moderator". A substring test
    ''' therefore cannot tell session types from the plain ones, so compare whole strings.
    ''' </summary>
    Public Const cTraderTypeSTrader As String = "sessiontrader"
    Public Const cTraderTypeSMod As String = "sessionmoderator"
    Public Const cTraderTypeValTutor As String = "valtutor"
    Public Const cTraderTypeDisplay As String = "display"

    'Following columns represents trader properties in trader file
    Public Const cTraderNameCol As Integer = 1
    ''' <summary>
    ''' Trader file columns are 1-based and consecutive from 1 to cTraderLastCol.
    ''' </summary>
    Public Const cTraderPwdCol As Integer = 2
    Public Const cTraderDisplayTypeCol As Integer = 3
    Public Const cTraderMktValueTypeCol As Integer = 4
    Public Const cTraderCaseNameCol As Integer = 5
    Public Const cTraderRealNameCol As Integer = 6
    Public Const cTraderTradingRightsCol As Integer = 7
    Public Const cTraderLogoCol As Integer = 8
    Public Const cTraderAnnounceCol As Integer = 9
    Public Const cTraderWebCycleCol As Integer = 10
    Public Const cTraderLimitOrderAllowedCol As Integer = 11
    Public Const cTraderIndexModelCol As Integer = 12
    Public Const cTraderDIV1ModelCol As Integer = 13
    Public Const cTraderMCPMModelCol As Integer = 14
    Public Const cTraderCAPMTutorCol As Integer = 15
    Public Const cTraderOptionTutorCol As Integer = 16
    Public Const cTraderBondTutorCol As Integer = 17
    Public Const cTraderValTutorCol As Integer = 18
    Public Const cTraderMaxTradesCol As Integer = 19
    Public Const cTraderMaxAutoTradesCol As Integer = 20
    Public Const cTraderMaxLimitOrderCol As Integer = 21
    Public Const cTraderQuotesCol As Integer = 22
    Public Const cTraderLivePriceCol As Integer = 23
    Public Const cTraderDatabaseNumberCol As Integer = 24
    Public Const cTraderREModelCol As Integer = 25
    Public Const cTraderEGModelCol As Integer = 26
    Public Const cTraderDIV2ModelCol As Integer = 27
    Public Const cTraderFCFEModelCol As Integer = 28
    Public Const cTraderMertonModelCol As Integer = 29
    Public Const cTraderAltmanModelCol As Integer = 30
    Public Const cTraderBaseCurrencyCol As Integer = 31
    Public Const cTraderNetShortLongCol As Integer = 32
    Public Const cTraderTradeDaysCol As Integer = 33
    Public Const cTraderStartTimeCol As Integer = 34
    Public Const cTraderEndTimeCol As Integer = 35
    Public Const cTraderIPRestrictCol As Integer = 36
    Public Const cTraderShowAnalyticsCol As Integer = 37
    Public Const cTraderHideLastCol As Integer = 38
    Public Const cTraderLevel2Col As Integer = 39

    ''' <summary>
    ''' This must name the highest trader column. A column added after cTraderLevel2Col means moving
    ''' this as well.
    ''' </summary>
    Public Const cTraderLastCol As Integer = cTraderLevel2Col

    'Following columns represent market data properties
    Public Const cMktDataTickerCol As Integer = 1
    Public Const cMktDataBidCol As Integer = 2
    Public Const cMktDataBidQtyCol As Integer = 3
    Public Const cMktDataAskCol As Integer = 4
    Public Const cMktDataAskQtyCol As Integer = 5
    Public Const cMktDataLastCol As Integer = 6
    Public Const cMktDataLastQtyCol As Integer = 7
    Public Const cMktDataPreviousCol As Integer = 8
    Public Const cMktDataLiveBidCol As Integer = 9
    Public Const cMktDataLiveBidQtyCol As Integer = 10
    Public Const cMktDataLiveAskCol As Integer = 11
    Public Const cMktDataLiveAskQtyCol As Integer = 12
    Public Const cMktDataLiveLastCol As Integer = 13
    Public Const cMktDataLiveLastQtyCol As Integer = 14
    Public cLastMktDataCol As String
    ''' <summary>
    ''' This equals cMktDataLiveLastQtyCol but is a literal, so it does not follow if market data
    ''' columns are added. cLastMktDataCol above is a String and is not assigned in this module.
    ''' </summary>
    Public Const cLastMktDataColInt As Integer = 14

    'Following columns represent ticker properties
    Public Const cTickerNameCol As Integer = 1
    Public Const cTickerSecNameCol As Integer = 2
    Public Const cTickerCurrencyCol As Integer = 3
    Public Const cTickerTradeAllowedCol As Integer = 4
    Public Const cTickerTradeDaysCol As Integer = 5
    Public Const cTickerStartTimeCol As Integer = 6
    Public Const cTickerEndTimeCol As Integer = 7
    Public Const cTickerContractSizeCol As Integer = 8
    Public Const cTickerMaxTradePerTickCol As Integer = 9
    Public Const cTickerFixedCostCol As Integer = 10
    Public Const cTickerPerUnitCostCol As Integer = 11
    Public Const cTickerHideLiveQuote As Integer = 12
    Public Const cTickerYahooCol As Integer = 13
    Public Const cTickerValTransCostCol As Integer = 14
    Public Const cTickerDescriptionCol As Integer = 15
    Public Const cTickerDisplayGroupCol As Integer = 16
    Public Const cTickerEWMALambdaCol As Integer = 17
    Public Const cTickerBollingerVolCol As Integer = 18
    ''' <summary>
    ''' Tracks the last ticker column, as cTraderLastCol does for traders.
    ''' </summary>
    Public Const cTickerLastCol As Integer = cTickerBollingerVolCol

    'Following represents ordering lists of security types in different lists
    ' added 2009.9 for supporting more classes of securities
    Public nSecTypes As Integer
    Public strSecTypes() As String
    Public strSecNames() As String   'names to be displayed in portfolio on trading
    Public strSecDescription() As String   'names to be displayed in portfolio on trading
    '======================================================================================
    '   Any new security or new properties
    '   1.  Add new constant with cType...
    '   2.  CollType has to be the next available number for check
    '   3.  Modify initializeCommonVariables to set the type value and type
    '       string
    '   4.  Add new constant cSecurityNameCol (make sure it has order)
    '       consistent with order of positions in database
    '   5.  Modify Enumeration: public var in TraderVariables: declarePositionSaveType
    '   6.  Modify getHeaderForPosition (getColForSectype) Module in GARRERIACashAccount: cashAccount.vb
    '   7.  If in foreign currency, modify also FundTransfer.aspx so that it does not
    '       convert amounts
    '--------------added in GARRERIA3-----------------------

    'For each security type list base class id here.  These ids should also fit into
    'basic array coll used in updatePortfolio in TraderVariables

    '--------------security type ids -----------------

    Public cTypeCurrency As Integer
    Public cTypeStock As Integer
    Public cTypeBond As Integer
    Public cTypeEquityOption As Integer
    Public cTypeEquityFuture As Integer
    Public cTypeDepositFuture As Integer
    Public cTypeFedFundFuture As Integer
    Public cTypeCurrencyFuture As Integer
    Public cTypeCurrencyOption As Integer
    Public cTypeCommodity As Integer       'underlying for commodityfuture and options
    Public cTypeCommodityFuture As Integer
    Public cTypeCommodityOption As Integer
    Public cTypeIndex As Integer
    Public cTypeETF As Integer

    '----------------desc fields same as column name in file
    'In GARRERIA3, there is a subtle difference between securitypropertycol and securitytype
    ' not every type has the same property set
    Public Const cSecurityTypeCol As Integer = 1
    ''' <summary>
    ''' Columns 1 to 3, and column 4 below, are shared by every security type. From column 5 each
    ''' type has its own layout, so the same number means a different field depending on the type.
    ''' </summary>
    Public Const cSecurityNameCol As Integer = 2
    Public Const cSecurityInitialPositionCol As Integer = 3


    '======================original trading constants=========================
    'following are original constants to be used for trading/trading helper
    'these constants mainly describe security characteristics similiar to 
    'file fields, while trading values are those used to store in
    'tradevariables for history, portfolio purposes

    'individual ticker properties (similar to file fields)
    Public Const cSecurityMMTickerCol As Integer = 4    '   updated for GARRERIA2: money market for currency and mktvals for stocks
    Public Const cSecurityCurrencyCreditLine As Integer = 5
    Public Const cSecurityCurrencyBorrowingRate As Integer = 6
    Public Const cSecurityCurrencyLendingRate As Integer = 7
    Public Const cSecurityCurrencyRiskFreeRate As Integer = 8
    Public Const cSecurityCurrencyStockBenchmark As Integer = 9
    Public Const cSecurityCurrencyEquityPrem As Integer = 10
    Public Const cSecurityCurrencyFFEqPrem As Integer = 11
    Public Const cSecurityCurrencyFFSMBPrem As Integer = 12
    Public Const cSecurityCurrencyFFHMLPrem As Integer = 13

    '   Note that each class has different specifications on short sales, margin trading and margin (GARRERIA2)
    'thus it has been revised into the different mapping for each class

    Public Const cSecurityStockShortSales As Integer = 5
    Public Const cSecurityStockShortInitialMargin As Integer = 6
    Public Const cSecurityStockShortMaintMargin As Integer = 7


    Public Const cSecurityStockMarginTrading As Integer = 8
    Public Const cSecurityStockInitialMargin As Integer = 9
    Public Const cSecurityStockMaintMargin As Integer = 10

    Public Const cSecurityStockBeta As Integer = 11
    Public Const cSecurityStockVolatility As Integer = 12
    Public Const cSecurityStockExpectedReturn As Integer = 13

    Public Const cSecurityStockDIV1_D As Integer = 14
    Public Const cSecurityStockDIV1_G As Integer = 15
    Public Const cSecurityStockDIV1_Ke As Integer = 16

    Public Const cSecurityStockDIV2_D As Integer = 17
    Public Const cSecurityStockDIV2_Y1 As Integer = 18
    Public Const cSecurityStockDIV2_G1 As Integer = 19
    Public Const cSecurityStockDIV2_G2 As Integer = 20
    Public Const cSecurityStockDIV2_Ke1 As Integer = 21
    Public Const cSecurityStockDIV2_Ke2 As Integer = 22

    Public Const cSecurityStockFCFE2_FCFE As Integer = 23
    Public Const cSecurityStockFCFE2_Y1 As Integer = 24
    Public Const cSecurityStockFCFE2_G1 As Integer = 25
    Public Const cSecurityStockFCFE2_G2 As Integer = 26
    Public Const cSecurityStockFCFE2_Ke1 As Integer = 27
    Public Const cSecurityStockFCFE2_Ke2 As Integer = 28

    Public Const cSecurityStockRE_BV As Integer = 29
    Public Const cSecurityStockRE_D As Integer = 30
    Public Const cSecurityStockRE_D1 As Integer = 31
    Public Const cSecurityStockRE_CEPS As Integer = 32
    Public Const cSecurityStockRE_CEPS1 As Integer = 33
    Public Const cSecurityStockRE_CEPS2 As Integer = 34
    Public Const cSecurityStockRE_Y1 As Integer = 35
    Public Const cSecurityStockRE_G1 As Integer = 36
    Public Const cSecurityStockRE_G2 As Integer = 37
    Public Const cSecurityStockRE_Ke1 As Integer = 38
    Public Const cSecurityStockRE_Ke2 As Integer = 39
    Public Const cSecurityStockRE_PR As Integer = 40

    Public Const cSecurityStockEG_D As Integer = 41
    Public Const cSecurityStockEG_D1 As Integer = 42
    Public Const cSecurityStockEG_CEPS As Integer = 43
    Public Const cSecurityStockEG_CEPS1 As Integer = 44
    Public Const cSecurityStockEG_CEPS2 As Integer = 45
    Public Const cSecurityStockEG_Y1 As Integer = 46
    Public Const cSecurityStockEG_G1 As Integer = 47
    Public Const cSecurityStockEG_G2 As Integer = 48
    Public Const cSecurityStockEG_Ke1 As Integer = 49
    Public Const cSecurityStockEG_Ke2 As Integer = 50
    Public Const cSecurityStockEG_PR As Integer = 51

    Public Const cSecurityStockMerton_A As Integer = 52
    Public Const cSecurityStockMerton_Vol As Integer = 53
    Public Const cSecurityStockMerton_Debt As Integer = 54
    Public Const cSecurityStockMerton_T As Integer = 55
    Public Const cSecurityStockMerton_Rf As Integer = 56

    Public Const cSecurityStockMCPM_Bond_Yield As Integer = 57
    Public Const cSecurityStockMCPM_Div_Yield As Integer = 58
    Public Const cSecurityStockMCPM_Volatility As Integer = 59
    Public Const cSecurityStockMCPM_Term As Integer = 60

    Public Const cSecurityStockALT_TA As Integer = 61
    Public Const cSecurityStockALT_NWC As Integer = 62
    Public Const cSecurityStockALT_RE As Integer = 63
    Public Const cSecurityStockALT_EBIT As Integer = 64
    Public Const cSecurityStockALT_SE As Integer = 65
    Public Const cSecurityStockALT_TL As Integer = 66
    Public Const cSecurityStockALT_S As Integer = 67

    'GARRERIAServer2: GARRERIAServer3 withdrawn in server3 FF save data is available regardless
    Public Const cSecurityStockFF_Beta As Integer = 68
    Public Const cSecurityStockFF_SMBBeta As Integer = 69
    Public Const cSecurityStockFF_HMLBeta As Integer = 70

    Public Const cSecurityStockSIC As Integer = 71
    Public Const cSecurityStockIndustry As Integer = 72
    Public Const cSecurityStockSector As Integer = 73
    Public Const cSecurityStockR_Assets As Integer = 74
    Public Const cSecurityStockR_Liabilities As Integer = 75
    Public Const cSecurityStockR_NetIncome As Integer = 76
    Public Const cSecurityStockR_ShareholderEquity As Integer = 77
    Public Const cSecurityStockR_Sales As Integer = 78
    Public Const cSecurityStockR_EPS As Integer = 79
    Public Const cSecurityStockR_BookValue As Integer = 80
    Public Const cSecurityStockR_Dividend As Integer = 81


    ''' <summary>
    ''' Stock properties form the longest layout, so this last column is the highest property column
    ''' of any type.
    ''' </summary>
    Public Const cSecurityLastColumn As Integer = cSecurityStockR_Dividend

    '------------------------SecurityPropertyCol for financials
    'different from trading getColForSecType


    '   Note that maturity is different per each class as well. So for efficiency, the dates for each class is explicitly
    'forced to be a long string. But this will be changed accordingly for the default export import server (server3) so that 
    'it uses the fiddate for the date which then var will be changed into double precision.
    ' 2/4/2011 the date didn't changed, thus relevant states and parameters are converted into Boolean.

    'idiosyncratic data
    'equity futures
    Public Const cSecurityEqFutInitialMargin As Integer = 5
    Public Const cSecurityEqFutMaintMargin As Integer = 6
    Public Const cSecurityEqFutUnderlying As Integer = 7
    Public Const cSecurityEqFutCashScript As Integer = 8
    Public Const cSecurityEqFutMaturity As Integer = 9
    Public Const cSecurityEqFutIntRate As Integer = 10
    Public Const cSecurityEqFutDivYield As Integer = 11
    Public Const cSecurityEqFutRateConvention As Integer = 12
    Public Const cSecurityEqFutMarginType As Integer = 13

    'deposit futures
    Public Const cSecurityDepositFutInitialMargin As Integer = 5
    Public Const cSecurityDepositFutMaintMargin As Integer = 6
    Public Const cSecurityDepositFutStubRate As Integer = 7
    Public Const cSecurityDepositFutMaturity As Integer = 8
    Public Const cSecurityDepositFutDays As Integer = 9

    'Fed fund futures
    Public Const cSecurityFedFundFutInitialMargin As Integer = 5
    Public Const cSecurityFedFundFutMaintMargin As Integer = 6
    Public Const cSecurityFedFundFutStubRate As Integer = 7
    Public Const cSecurityFedFundFutMaturity As Integer = 8
    Public Const cSecurityFedFundFutMonths As Integer = 9
    Public Const cSecurityFedFundFutFOMCDate As Integer = 10

    'equity options
    Public Const cSecurityEqOptShortSales As Integer = 5
    Public Const cSecurityEqOptShortInitialMargin As Integer = 6
    Public Const cSecurityEqOptShortMaintMargin As Integer = 7


    Public Const cSecurityEqOptMarginTrading As Integer = 8
    Public Const cSecurityEqOptInitialMargin As Integer = 9
    Public Const cSecurityEqOptMaintMargin As Integer = 10
    Public Const cSecurityEqOptUnderlying As Integer = 11
    Public Const cSecurityEqOptCashScript As Integer = 12
    Public Const cSecurityEqOptMaturity As Integer = 13
    Public Const cSecurityEqOptMatHour As Integer = 14
    Public Const cSecurityEqOptStyle As Integer = 15
    Public Const cSecurityEqOptType As Integer = 16
    Public Const cSecurityEqOptIntRate As Integer = 17
    Public Const cSecurityEqOptVol As Integer = 18
    Public Const cSecurityEqOptStrikePrice As Integer = 19
    Public Const cSecurityEqOptDivYield As Integer = 20      'as of garreria2 nonzero is required

    'bond
    Public Const cSecurityBondShortSales As Integer = 5
    Public Const cSecurityBondShortInitialMargin As Integer = 6
    Public Const cSecurityBondShortMaintMargin As Integer = 7


    Public Const cSecurityBondMarginTrading As Integer = 8
    Public Const cSecurityBondInitialMargin As Integer = 9
    Public Const cSecurityBondMaintMargin As Integer = 10

    Public Const cSecurityBondType As Integer = 11
    Public Const cSecurityBondMaturity As Integer = 12
    Public Const cSecurityBondCoupon As Integer = 13
    Public Const cSecurityBondCouponFrequency As Integer = 14
    Public Const cSecurityBondFaceValue As Integer = 15
    Public Const cSecurityBondTickSize As Integer = 16
    Public Const cSecurityBondPrevCouponDate As Integer = 17
    Public Const cSecurityBondNextCouponDate As Integer = 18

    ''' <summary>
    ''' This is one past cSecurityEqFutMarginType (13). cSecurityCommOptStorYld is one past
    ''' cSecurityEqOptDivYield (20).
    ''' </summary>
    Public Const cSecurityCommFutStorYld As Integer = 14
    Public Const cSecurityCommOptStorYld As Integer = 21

    '   These are used as parseCalc requests and send back to the client. This should be obtaineable from each class.
    ' However in many systems, this is obtained from the subclass within the cash account. Thus text types are defined
    ' in traderVariables and provided from database (cType...)
    '-----------------------------------------
    Public Const cTypeTbill As String = "TBill"
    '  8/6/2007
    '   New type for garreria2
    Public Const cTypeTBond As String = "Bond"
    '-------------------------------------------

    '---- cash trading constants

    'cash position -  idiosyncratic sectypes
    Public Const cCurrencySaveCashPosition As Integer = 1
    Public Const cCurrencySaveCashBorrowed As Integer = 3

    Public Const cCurrencySaveCreditLeft As Integer = 4
    Public Const cCurrencySaveBuyVWAP As Integer = 5
    Public Const cCurrencySaveSellVWAP As Integer = 6
    Public Const cCurrencySaveBuyVolume As Integer = 7
    Public Const cCurrencySaveSellVolume As Integer = 8

    Public Const cCurrencyTextCashPosition As String = "Cash Position"
    Public Const cCurrencyTextCashBorrowed As String = "Cash Borrowed"
    Public Const cCurrencyTextCreditLeft As String = "Credit Remaining"
    Public Const cCurrencyTextBuyVWAP As String = "Buy VWAP"
    Public Const cCurrencyTextSellVWAP As String = "Sell VWAP"
    Public Const cCurrencyTextBuyVolume As String = "Buy Volume"
    Public Const cCurrencyTextSellVolume As String = "Sell Volume"
    Public Const cCurrencyTextBorrRate As String = "Borrowing Rate"
    Public Const cCurrencyTextLendRate As String = "Lending Rate"
    Public Const cCurrencyTextRiskFree As String = "Risk Free"

    'stocks
    Public Const cStockSaveCashQty As Integer = 1
    Public Const cStockSaveMarginQty As Integer = 2
    Public Const cStockSaveMarginDeposit As Integer = 3
    Public Const cStockSaveMarginLoan As Integer = 4
    Public Const cStockSaveShortQty As Integer = 7
    Public Const cStockSaveShortCashHeld As Integer = 8
    Public Const cStockSaveShortDeposit As Integer = 9
    Public Const cStockSaveDividends As Integer = 10
    Public Const cStockSaveBuyVWAP As Integer = 12
    Public Const cStockSaveSellVWAP As Integer = 13
    Public Const cStockSaveBuyVolume As Integer = 14
    Public Const cStockSaveSellVolume As Integer = 15

    Public Const cStockTextMktValue As String = "Position Value"
    Public Const cStockTextCashQty As String = "Cash Purchases"
    Public Const cStockTextCashMktVal As String = "Market Value"
    Public Const cStockTextMarginQty As String = "Margin Purchases"
    ''' <summary>
    ''' Margin and short sub-labels start with a space, and several repeat another constant's text.
    ''' Each is a separate constant, so changing one leaves the others unchanged.
    ''' </summary>
    Public Const cStockTextMarginMktVal As String = " Market Value"
    Public Const cStockTextMarginLoan As String = " Loan"
    Public Const cStockTextMarginDeposit As String = " Deposit"
    Public Const cStockTextMarginEquity As String = " Equity"
    Public Const cStockTextMarginPct As String = " Percentage"
    Public Const cStockTextShortQty As String = "Short Sales"
    Public Const cStockTextShortQtyMktVal As String = " Market Value"
    Public Const cStockTextCashShortSales As String = " Cash Held"
    Public Const cStockTextShortQtyDeposit As String = " Deposit"
    Public Const cStockTextShortQtyEquity As String = " Equity"
    Public Const cStockTextShortQtyPct As String = " Percentage"
    Public Const cStockTextDividends As String = "Div's Receivable"
    Public Const cStockTextBuyVWAP As String = "Buy VWAP"
    Public Const cStockTextSellVWAP As String = "Sell VWAP"
    Public Const cStockTextBuyVolume As String = "Buy Volume"
    Public Const cStockTextSellVolume As String = "Sell Volume"
    Public Const cStockTextContSize As String = "Contract Size"

    '----- equity futures

    Public Const cEqFutSaveQtyPosition As Integer = 1
    Public Const cEqFutSaveFutObligation As Integer = 2
    Public Const cEqFutSaveMarginDeposit As Integer = 3
    Public Const cEqFutSaveGainLoss As Integer = 4
    Public Const cEqFutSaveInitMargin As Integer = 5
    Public Const cEqFutSaveMarginCalls As Integer = 6
    Public Const cEqFutSaveBuyVWAP As Integer = 12
    Public Const cEqFutSaveSellVWAP As Integer = 13
    Public Const cEqFutSaveBuyVolume As Integer = 14
    Public Const cEqFutSaveSellVolume As Integer = 15


    Public Const cEqFutTextMktValue As String = "Position Value"
    Public Const cEqFutTextPosition As String = "Position"
    Public Const cEqFutTextObligation As String = "Futures Obligation"
    Public Const cEqFutTextMarginDeposit As String = "Margin Deposit"
    Public Const cEqFutTextMarginPct As String = "Percentage"
    Public Const cEqFutTextGainLoss As String = "Gain/Loss"
    Public Const cEqFutTextInitMargin As String = "Init. Margin Posted"
    Public Const cEqFutTextMarginCalls As String = "Margin Calls"
    Public Const cEqFutTextBuyVWAP As String = "Buy VWAP"
    Public Const cEqFutTextSellVWAP As String = "Sell VWAP"
    Public Const cEqFutTextBuyVolume As String = "Buy Volume"
    Public Const cEqFutTextSellVolume As String = "Sell Volume"
    Public Const cEqFutTextContSize As String = "Contract Size"

    '-------------------------GARRERIA2  Support for options
    'call and put constants exist in traderVariables 

    '-----------------------------------------------------------------------------------
    '   expectedSend modifications
    'trade message has following columns:
    '--------------------------------------------------------------------------------------------------------

    '       0       1                   2                   3               4                       5
    'open   code,   tradeNumber,        Ticker              order           enter                   Secnumber()
    'sell   code,   tradenumber,        Ticker              order           enter(positive qty)     secnumber()
    '       ordertype,counter           ticker              ordertype       counter of order        label
    '       cash/margin/short

    Public Const cTradeMsgCode As Integer = 0
    Public Const cTradeMsgPacketNum As Integer = 1
    Public Const cTradeMsgTicker As Integer = 2
    Public Const cTradeMsgOrderType As Integer = 3
    Public Const cTradeMsgOrderEntry As Integer = 4
    Public Const cTradeMsgOrderLabel As Integer = 5


    '-----------------------------------------
    '   Original bottom trading
    '   Due to historical reasons, same
    '   lower case letters are used at different times for
    '   different objectives.  Currently, following rules
    '   apply unless otherwise stated:

    '----------------------------------------
    '   HTML references --------------------
    '   only lower case letters, adjacent words are
    '   separated by underscore (e.g.  browser_right)
    '----------------------------------------
    '   Modules are usually are avaliable in the same
    '   order.

    Public Const cHeaderTime As String = "time"
    Public Const cHeaderPortfolio As String = "portfolio"
    Public Const cHeaderBrowserRight As String = "browserright"
    Public Const cHeaderBrowserTop As String = "browsertop"
    Public Const cHeaderTaskRequest As String = "taskrequest"

    'trading commands
    'Note that for "account" type
    ' does not need "parsebuysell" function)
    'marketable orders have "m" at the end for market order
    'auto trading have "a" at the end for auto order
    'trade request made to tradeEngine begin with the header itself.
    'thus to avoid any trade account level communication, 
    'trade account creates tradeRequest with header and use same
    'header to send it to server.
    Public Const cHeaderCashBuyM As String = "cashbuy"
    ''' <summary>
    ''' Market-order headers have no prefix. The auto, limit, stop and trail forms are the same text
    ''' prefixed with "auto ", "limit ", "stop " or "trail ", so the limit cash buy header is "limit
    ''' " &amp; cHeaderCashBuyM.
    ''' </summary>
    Public Const cHeaderCashSellM As String = "cashsell"
    Public Const cHeaderMarginBuyM As String = "marginbuy"
    Public Const cHeaderMarginSellM As String = "marginsell"
    Public Const cHeaderShortSaleM As String = "shortsale"
    Public Const cHeaderShortCoverM As String = "shortcover"

    Public Const cHeaderCashBuyA As String = "auto cashbuy"
    Public Const cHeaderCashSellA As String = "auto cashsell"
    Public Const cHeaderMarginBuyA As String = "auto marginbuy"
    Public Const cHeaderMarginSellA As String = "auto marginsell"
    Public Const cHeaderShortSaleA As String = "auto shortsale"
    Public Const cHeaderShortCoverA As String = "auto shortcover"

    Public Const cHeaderCashBuyL As String = "limit cashbuy"
    Public Const cHeaderCashSellL As String = "limit cashsell"
    Public Const cHeaderMarginBuyL As String = "limit marginbuy"
    Public Const cHeaderMarginSellL As String = "limit marginsell"
    Public Const cHeaderShortSaleL As String = "limit shortsale"
    Public Const cHeaderShortCoverL As String = "limit shortcover"

    Public Const cHeaderCashBuyS As String = "stop cashbuy"
    Public Const cHeaderCashSellS As String = "stop cashsell"
    Public Const cHeaderMarginBuyS As String = "stop marginbuy"
    Public Const cHeaderMarginSellS As String = "stop marginsell"
    Public Const cHeaderShortSaleS As String = "stop shortsale"
    Public Const cHeaderShortCoverS As String = "stop shortcover"

    ''' <summary>
    ''' Trailing forms exist only for cash sell, margin sell and short cover.
    ''' </summary>
    Public Const cHeaderCashSellT As String = "trail cashsell"
    Public Const cHeaderMarginSellT As String = "trail marginsell"
    Public Const cHeaderShortCoverT As String = "trail shortcover"

    Public Const cHeaderDeleteLimitOrder As String = "delete order"
    Public Const cHeaderModifyLimitOrder As String = "modify order"
    Public Const cHeaderClearLimitOrders As String = "clear limit orders"
    Public Const cHeaderSendLimitOrderBook As String = "send book"

    'cash loan request
    Public Const cHeaderBorrowCredit As String = "borrowcredit"
    Public Const cHeaderPayCredit As String = "paycredit"
    Public Const cHeaderBorrowOther As String = "borrowother"
    Public Const cHeaderPayCreditOther As String = "paycreditother"

    'option related
    Public Const cHeaderExerOption As String = "exerciseoption"

    'Message for requesting trading related information
    'trader-based information (i.e. trading positions, history, account information)
    ' will be named with respective trader name

    'trade and activity history
    Public Const cHeaderTradeHistory As String = "tradehistory"
    Public Const cHeaderMktValues As String = "mktvalues"
    Public Const cHeaderCultureInfo As String = "cultureinfo"
    Public Const cHeaderQuoteDisplay As String = "quotedisplay"
    ''' <summary>
    ''' The text sent is "schoolname", not the constant's name. Receivers match on the text.
    ''' </summary>
    Public Const cHeaderCaseName As String = "schoolname"
    Public Const cHeaderLivePrice As String = "liveprice"
    Public Const cHeaderStudentHistory As String = "studenthistory"
    Public Const cHeaderAllStudentHistory As String = "allstudenthistory"
    Public Const cHeaderMVHistory As String = "mvhistory"

    'order of compressed history needs to match history (i.e. trade, MV and student)
    ' order etc (in GARRERIA case price history)
    Public Const cHeaderCompTradeHistory As String = "compressed_tradehistory"
    Public Const cHeaderCompStudentHistory As String = "compressed_studenthistory"
    Public Const cHeaderCompAllStudentHistory As String = "compressed_allstudenthistory"
    Public Const cHeaderCompMVHistory As String = "compressed_mvhistory"
    Public Const cHeaderPriceHistory As String = "pricehistory"
    Public Const cHeaderCompPriceHistory As String = "compressed_pricehistory"

    Public Const cHeaderTradeActivity As String = "tradeactivity"
    Public Const cHeaderBaseCurrency As String = "basecurr"
    Public Const cHeaderSectionName As String = "sectname"

    'trader based information
    Public Const cHeaderTraderMVHist As String = "traderMVHist"
    Public Const cHeaderTraderSecHist As String = "traderSecHist"

    'unique header for prices
    Public Const cHeaderPriceHistSimple As String = "priceHistSimple"

    Public Const cHeaderWebCycle As String = "webcycle"
    Public Const cHeaderLimitOrders As String = "limitordersallowed"
    Public Const cHeaderMCPMSupport As String = "mcpmsupport"
    Public Const cHeaderIndexSupport As String = "indexsupport"
    Public Const cHeaderDIV1Support As String = "div1support"
    Public Const cHeaderDIV2Support As String = "div2support"
    Public Const cHeaderFCFESupport As String = "fcfesupport"
    Public Const cHeaderRESupport As String = "acctresupport"
    Public Const cHeaderEGSupport As String = "acctegsupport"
    Public Const cHeaderMertonSupport As String = "mertonsupport"
    Public Const cHeaderAltmanSupport As String = "altmansupport"

    Public Const cHeaderCAPMTutorSupport As String = "capmtutor"
    Public Const cHeaderOptionTutorSupport As String = "optiontutor"
    Public Const cHeaderBondTutorSupport As String = "bondtutor"
    ''' <summary>
    ''' This is the same text as cTraderTypeValTutor. The string alone cannot show which of the two
    ''' is meant.
    ''' </summary>
    Public Const cHeaderValTutorSupport As String = "valtutor"

    'change password
    Public Const cHeaderChangePwd As String = "changepwd"

    Public Const cHeaderShowAnalytics As String = "showanalytics"
    Public Const cHeaderHideLast As String = "hidelast"
    Public Const cHeaderLevel2 As String = "level2"


    'Moderator control
    Public Const cHeaderMaxTrades As String = "maxtrades"
    Public Const cHeaderMaxAutoTrades As String = "maxauto"
    Public Const cHeaderMaxLimitOrders As String = "maxlimit"
    Public Const cHeaderQuotes As String = "quotes"
    Public Const cHeaderAnnouncePage As String = "announcepage"

    Public Const cHeaderClearParameters As String = "clrpar"
    Public Const cHeaderSendParameters As String = "sndpar"
    Public Const cHeaderSendModParam As String = "sndmodpar"
    Public Const cHeaderSectionParameters As String = "sndsectpar"

    Public Const cHeaderNewParameter As String = "newpar"
    Public Const cHeaderModifyParameter As String = "modpar"
    Public Const cHeaderDeleteParameter As String = "delpar"
    '   March'14-server3 GARRERIA-MTS
    Public Const cHeaderDeleteSectionHistory As String = "delsechist"
    '   for (temporary name switching)
    Public Const cHeaderDeleteSectionParam As String = "delsecparam"

    'adding parked orders GARRERIA5 
    Public Const cHeaderNewParkedOrder As String = "submit_po"
    Public Const cHeaderGetParkedOrders As String = "get_po"
    Public Const cHeaderDelParkedOrder As String = "del_po"
    Public Const cheaderClearParkedOrder As String = "clear_po"
    Public Const cHeaderModParkedOrder As String = "mod_po"


    '-------------------------------------------------------------------------

    '--------------Type and option constants-------------------------------
    'This covers constants not defined yet. This includes from trader variables (Feb.2011)

    Public cTypeCallOption As Integer = 1
    ''' <summary>
    ''' These are Public fields, not Const, so any code can reassign them. Call and put carry
    ''' opposite signs (1 and -1).
    ''' </summary>
    Public cTypePutOption As Integer = -1
    Public cEuropeanOption As Integer = 1
    ''' <summary>
    ''' American is 2, not -1, so option style does not follow the sign convention used for option
    ''' type.
    ''' </summary>
    Public cAmericanOption As Integer = 2
    Public cStrEuropeanOption As String = "European"
    Public cStrAmericanOption As String = "American"
    Public cStrPutOption As String = "Put"
    Public cStrCallOption As String = "Call"

    Public cStrVixPutOption As String = "vixput"
    Public cStrVixCallOption As String = "vixcall"

    Public cOpCalcBSOP As Integer = 1
    Public cOpCalcTrino As Integer = 2

    '-------------------------------------------
    'if this value is true, these are used by garreriaMM. This is used to check.
    Public boolGARRERIA As Boolean = False

    ''' <summary>
    ''' This initialize the common variables for both server and client
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub initializeCommonVariables()
        ' This must run before anything reads the cType ids or the strSec arrays. Until then the
        ' ids are 0 and the arrays are Nothing.
        serverCultureName = "en-US"
        ' The server culture is the named en-US culture, independent of the machine's regional
        ' settings.
        serverCultureInfo = New CultureInfo(serverCultureName)
        'trading server
        'DB Class Constant
        cTypeCurrency = 1  'defined as cash in DB common type table, cash actually has two components
        'cash and money market account.  Here we are only referring to trading cash (currency type)
        cTypeStock = 2   'defined as stock in DB common type table.  Trading class (stock), 
                        'can actually hold cash in short accounts, but this is referring to
                        'stock trading accounts which includes mktval of those stocks
        cTypeBond = 3
        ' The ids run from 1 to 14 without gaps and are used directly as array indexes below. Each
        ' must stay within 1..nSecTypes and match the type number in the database.
        cTypeEquityOption = 4
        cTypeEquityFuture = 5
        cTypeDepositFuture = 6
        cTypeFedFundFuture = 7
        cTypeCurrencyFuture = 8
        cTypeCurrencyOption = 9
        'commodity only refers to future underlying
        cTypeCommodity = 10
        cTypeCommodityFuture = 11
        cTypeCommodityOption = 12
        cTypeIndex = 13  'index securities, the user do not have option in purchasing these assets
        cTypeETF = 14

        ' nSecTypes equals the largest type id. ReDim x(14) creates indexes 0 to 14, so slot 0
        ' stays empty. A new type needs this raised first, or its assignment fails with
        ' IndexOutOfRangeException.
        nSecTypes = 14
        'Actual Trading Class
        ReDim strSecTypes(nSecTypes)

        'main reason for the type defined in DB class type is that
        'we can have more coll between arrays if we use the type numbers.
        '   Note that the trading type can be more than classtype as we 
        'may choose to do further classificiation (namely, short and long
        'for stocks.  Thus to avoid any confusion for now titled as security type

        'Note also that at the same time any multiplier or contract numbers
        'as of GARRERIA2 are included in type class while some multiplier numbers
        'are added in positions or calculations in the trader level as
        'it can be trader specific

        'Note that the number should be consistent with the 
        'type number in the database for easier reference.  This is used in
        'parsing information (i.e. saving csv file adding predetermined header)
        strSecTypes(cTypeCurrency) = "Currencies"   'Asset Type for this type--are for parsing purposes--- numbers needs to match
        strSecTypes(cTypeStock) = "Stocks"
        strSecTypes(cTypeBond) = "Bonds"
        strSecTypes(cTypeEquityOption) = "EquityOptions"
        strSecTypes(cTypeEquityFuture) = "EquityFutures"
        strSecTypes(cTypeDepositFuture) = "DepositFutures"
        strSecTypes(cTypeFedFundFuture) = "FedFundFutures"
        strSecTypes(cTypeCurrencyFuture) = "CurrencyFutures"
        strSecTypes(cTypeCurrencyOption) = "CurrencyOptions"
        strSecTypes(cTypeCommodity) = "Commodities"
        strSecTypes(cTypeCommodityFuture) = "CommodityFutures"
        strSecTypes(cTypeCommodityOption) = "CommodityOptions"

        'GARRERIA2  Added index type securities -----------
        strSecTypes(cTypeIndex) = "Indexes"   'list of indexes supported by GARRERIA database types
        strSecTypes(cTypeETF) = "ETFs"

        ' The arrays are re-created on every call, so running this again resets any entries
        ' changed elsewhere.
        ReDim strSecNames(nSecTypes)          'text to identify which portfolio item to display
        strSecNames(cTypeCurrency) = "Cash"
        strSecNames(cTypeStock) = "Stocks"
        strSecNames(cTypeBond) = "Bonds"
        strSecNames(cTypeEquityOption) = "Equity Options"
        strSecNames(cTypeEquityFuture) = "Equity Futures"
        strSecNames(cTypeDepositFuture) = "Deposit Futures"
        strSecNames(cTypeFedFundFuture) = "Fed Fund Futures"
        strSecNames(cTypeCurrencyFuture) = "Currency Futures"
        strSecNames(cTypeCurrencyOption) = "Currency Options"
        strSecNames(cTypeCommodity) = "Commodities"
        strSecNames(cTypeCommodityFuture) = "Commodity Futures"
        strSecNames(cTypeCommodityOption) = "Commodity Options"

        'GARRERIA2  Added index type securities -----------
        strSecNames(cTypeIndex) = "Indexes"
        strSecNames(cTypeETF) = "ETF's"

        ReDim strSecDescription(nSecTypes)    'type description (i.e. correct phrase for expected unit
        '                       like qty or lot).  Note that this description does not
        '                       appear anywhere in the trading client
        strSecDescription(cTypeCurrency) = "Currency"
        strSecDescription(cTypeStock) = "Stock"
        ' This comes from cTypeTBond, so changing that constant also changes this description.
        strSecDescription(cTypeBond) = cTypeTBond
        strSecDescription(cTypeEquityOption) = "Equity Option"
        strSecDescription(cTypeEquityFuture) = "Equity Future"
        strSecDescription(cTypeDepositFuture) = "Deposit Future"
        strSecDescription(cTypeFedFundFuture) = "Fed Fund Future"
        strSecDescription(cTypeCurrencyFuture) = "Currency Future"
        strSecDescription(cTypeCurrencyOption) = "Currency Option"
        strSecDescription(cTypeCommodity) = "Commodity"  'underlying is always ounce
        strSecDescription(cTypeCommodityFuture) = "Commodity Future"
        strSecDescription(cTypeCommodityOption) = "Commodity Option"

        'GARRERIA2  Added index type securities -----------
        strSecDescription(cTypeIndex) = "Index"
        strSecDescription(cTypeETF) = "ETF"
    End Sub


    ''' <summary>
    ''' This retrieves the string value from the case string with "/" based on the case name.
    ''' </summary>
    ''' <param name="strCaseString">Case String with "/" as value separator</param>
    ''' <param name="strCaseName">Case Name: Returns the value associated with this case Name</param>
    ''' <returns>Default (first index) value if case name is not defined.  Otherwise, returns the value associated
    ''' with the case name.</returns>
    ''' <remarks>This function is used in  variables used in parseCalc via getVariable (orderaccount.getVariable)</remarks>
    Public Function getStrByCase(ByVal strCaseString As String, ByVal strCaseName As String) As String
        ' With no "/" there is one value for every case, and it is returned as given. Spaces are
        ' kept only on this path.
        If strCaseString.Contains("/") = False Then Return strCaseString
        ' Spaces are stripped before splitting, so "0.05 / caseA = 0.07" is read as
        ' "0.05/caseA=0.07". The case name passed in is not stripped.
        strCaseString = strCaseString.Replace(" ", "")
        ' Segment 0 is the default value. Each later segment has the form name=value or
        ' name1,name2=value.
        Dim strSetCases() As String = Split(strCaseString, "/")
        ' Matching ignores letter case and works by substring over the whole string. A name found
        ' nowhere returns the default without scanning the segments.
        If strCaseString.ToLower.Contains(strCaseName.ToLower) = False Then Return strSetCases(0)  'if no case name, return first by default
        Dim nMatchCase As Integer
        For nMatchCase = 0 To strSetCases.GetUpperBound(0)
            ' Each segment that contains the name as a substring is examined in turn, and
            ' segment 0 is tested too. If a segment is not an exact match, the search moves on
            ' to the next segment.
            If strSetCases(nMatchCase).ToLower.Contains(strCaseName.ToLower) Then
                'case is listed
                Dim nValueIndex As Integer = strSetCases(nMatchCase).IndexOf("=")
                ' A matching segment without "=" carries no value, so the default is returned.
                If nValueIndex < 0 Then Return strSetCases(0)
                If nValueIndex = strSetCases(nMatchCase).Length Then Return strSetCases(0)
                ' Example: "0.05/caseA,caseB=0.07". For "caseB" this segment splits into "caseA"
                ' and "caseB=0.07", and the last token equals name & "=" & value, so "0.07" is
                ' returned. For "caseA" the first token matches exactly and also returns "0.07".
                ' Every name in the list shares the one value after "=".
                If strSetCases(nMatchCase).Contains(",") Then
                    'search within sub header
                    Dim strSubSetCase() As String = strSetCases(nMatchCase).Split(","c)
                    Dim nSubCase As Integer
                    For nSubCase = 0 To strSubSetCase.GetUpperBound(0)
                        If strSubSetCase(nSubCase).ToLower = strCaseName.ToLower Then
                            'case is listed
                            Return strSetCases(nMatchCase).Substring(nValueIndex + 1)
                        ElseIf strSubSetCase(nSubCase).ToLower = strCaseName.ToLower & "=" & strSetCases(nMatchCase).Substring(nValueIndex + 1).ToLower Then
                            'First case could be case name itself with specific value
                            Return strSetCases(nMatchCase).Substring(nValueIndex + 1)
                        End If
                    Next
                Else
                    ' For a single-name segment the whole segment must equal name=value. So
                    ' "caseAB=1" does not match "caseA", even though it contains it.
                    If strSetCases(nMatchCase).ToLower = strCaseName.ToLower & "=" & strSetCases(nMatchCase).Substring(nValueIndex + 1).ToLower Then
                        'First case could be case name itself with specific value
                        Return strSetCases(nMatchCase).Substring(nValueIndex + 1)
                    End If
                End If
                Continue For
            End If
        Next
        ' Reached when no segment has the name in the required form.
        Return strSetCases(0)
    End Function


    ''' <summary>
    ''' This retrieves the single value from the case string with "/" based on the case name.
    ''' </summary>
    ''' <param name="strCaseString">Case String with "/" as value separator</param>
    ''' <param name="strCaseName">Case Name: Returns the value associated with this case Name</param>
    ''' <returns>Default (first index) value if case name is not defined.  Otherwise, returns the value associated
    ''' with the case name.</returns>
    ''' <remarks>This function is used in read in case variable used in parseCalc via getVariable (orderaccount.getVariable) </remarks>
    Public Function getValueByCase(ByVal strCaseString As String, ByVal strCaseName As String) As Single
        ' This is the same lookup as getStrByCase, but the chosen text is converted with
        ' myToSingle. A string without "/" is converted as a whole.
        If strCaseString.Contains("/") = False Then Return myToSingle(strCaseString)
        strCaseString = strCaseString.Replace(" ", "")
        Dim strSetCases() As String = Split(strCaseString, "/")
        If strCaseString.ToLower.Contains(strCaseName.ToLower) = False Then Return myToSingle(strSetCases(0))  'if no case name, return first by default
        Dim nMatchCase As Integer
        For nMatchCase = 0 To strSetCases.GetUpperBound(0)
            ' As in getStrByCase, each segment containing the name is checked in turn.
            If strSetCases(nMatchCase).ToLower.Contains(strCaseName.ToLower) Then
                'case is listed
                Dim nValueIndex As Integer = strSetCases(nMatchCase).IndexOf("=")
                ' Unlike getStrByCase, a matched segment without "=" returns 0 here rather than
                ' the default value.
                If nValueIndex < 0 Then Return 0
                If nValueIndex = strSetCases(nMatchCase).Length Then Return 0
                If strSetCases(nMatchCase).Contains(",") Then
                    'search within sub header
                    Dim strSubSetCase() As String = strSetCases(nMatchCase).Split(","c)
                    Dim nSubCase As Integer
                    For nSubCase = 0 To strSubSetCase.GetUpperBound(0)
                        If strSubSetCase(nSubCase).ToLower = strCaseName.ToLower Then
                            'case is listed
                            Return myToSingle(strSetCases(nMatchCase).Substring(nValueIndex + 1))
                        ElseIf strSubSetCase(nSubCase).ToLower = strCaseName.ToLower & "=" & strSetCases(nMatchCase).Substring(nValueIndex + 1).ToLower Then
                            'First case could be case name itself with specific value
                            Return myToSingle(strSetCases(nMatchCase).Substring(nValueIndex + 1))
                        End If
                    Next
                Else
                    If strSetCases(nMatchCase).ToLower = strCaseName.ToLower & "=" & strSetCases(nMatchCase).Substring(nValueIndex + 1).ToLower Then
                        'First case could be case name itself with specific value
                        Return myToSingle(strSetCases(nMatchCase).Substring(nValueIndex + 1))
                    End If
                End If
                Continue For
            End If
        Next
        ' Default: segment 0 is converted. For example, "0.05/caseA=0.07" with an unknown case
        ' name gives 0.05.
        Return myToSingle(strSetCases(0))
    End Function


    ''' <summary>
    ''' Holds the second value of the last generated pair. It is valid only while boolHasSavedNormal
    ''' is True.
    ''' </summary>
    Private dblSavedNormal As Double
    Private boolHasSavedNormal As Boolean

    ''' <summary>
    ''' Function used in simulating normal random moves
    ''' </summary>
    ''' <returns>normal random number for simulation</returns>
    ''' <remarks></remarks>
    Public Function normRand() As Double
        ' Marsaglia polar method: each accepted point gives two independent standard normal
        ' values. One is returned now and the other is cached for the next call. Example: v1 = 0.3
        ' and v2 = 0.4 give s = 0.25 and x = Sqrt(-2 * Ln(0.25) / 0.25) ≈ 3.330, so this call
        ' returns about 1.332 and the next call returns about 0.999.
        Dim x As Double
        Dim v1, v2, s As Double
        ' A cached value is handed out exactly once. Clearing the flag makes the following call
        ' draw a fresh pair. The cache lives at module level, so all callers share one stream of
        ' pairs.
        If boolHasSavedNormal = True Then
            normRand = dblSavedNormal
            boolHasSavedNormal = False
            Exit Function
        End If
        ' Rnd() is in [0, 1), so v1 and v2 lie in [-1, 1). Points outside the unit circle are
        ' rejected and redrawn, which happens for about 21% of pairs (1 - pi/4).
        Do
            v1 = 2 * Rnd() - 1
            v2 = 2 * Rnd() - 1
            s = (v1 * v1 + v2 * v2)
        Loop Until s <= 1

        ' s is the squared radius of the accepted point. This factor turns the uniform point into
        ' two normals with mean 0 and standard deviation 1, so callers scale and shift the result
        ' themselves.
        x = Math.Sqrt(-2 * Math.Log(s) / s)
        normRand = v2 * x
        dblSavedNormal = v1 * x
        boolHasSavedNormal = True
    End Function


End Module
