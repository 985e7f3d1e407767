''' <summary>
''' Holds the text that describes each input of the valuation models and maps input labels to that
''' text. The constants hold the text for the option model, the one- and two-stage dividend models
''' with CAPM or MCPM discount rates, the return-on-equity ratios, and the free-cash-flow items.
''' addDescriptions loads them into the shared descriptions list, keyed by label. It must run before
''' anything reads descriptions, and each later call replaces the list.
''' </summary>
Module modDescriptions
		''' <summary>
		''' Nothing until addDescriptions runs; reading from it before then fails with a
		''' NullReferenceException.
		''' </summary>
		Public descriptions As clsGARRERIAHashList

        ''' <summary>
        ''' These five texts cover the option-model inputs. They are stored at the end of
        ''' addDescriptions under "Total Assets" through "Risk Free Interest Rate".
        ''' </summary>
        Public Const cDescriptionAssets As String = "The total assets of the firm, reported on the balance sheet"
        Public Const cDescriptionAssetVol As String = "The volatility of assets; usually calculated from the stock price volatility using a model"
        Public Const cDescriptionDebt As String = "The debt that matures at the time horizon of the debt"
        Public Const cDescriptionDebtMaturity As String = "The time horizon for the debt maturity"
        Public Const cDescriptionInterestRate As String = "The risk free interest rate corresponding to the debt maturity"
        Public Const cDescriptionImpliedEquityVol As String = "The stock price volatility implied by the asset volatility in the option model"
        Public Const cDescriptionPrice As String = "Market Price of the Stock"
        Public Const cDescriptionDividend As String = "Annual Dividend, reported on the income statement"
        ''' <summary>
        ''' Decimal form means a rate of 4% is typed as 0.04; typing 4 would mean 400%.
        ''' </summary>
        Public Const cDescriptionGrowthRate As String = "Dividend Growth Rate for the 1-period model, entered as a decimal"
        ''' <summary>
        ''' Like the growth rate, this is typed as a decimal: a 9% discount rate is 0.09.
        ''' </summary>
        Public Const cDescriptionDiscountRate As String = "User defined discount rate for 1-period model, entered as a decimal"
        Public Const cDescriptionEPS As String = "Earnings Per Share; used for the earnings form of the dividend model"
        ''' <summary>
        ''' A payout of 0.4 means 40% of earnings are paid out as dividends.
        ''' </summary>
        Public Const cDescriptionPayout As String = "Payout ratio, entered as a decimal; used for the earnings form of the dividend model"
        Public Const cDescriptionBV As String = "Book value of equity (per share; used for the earnings form of the dividend model"
        ''' <summary>
        ''' A 12% return on equity is typed as 0.12.
        ''' </summary>
        Public Const cDescriptionROE As String = "Return on equity, entered as a decimal; used for the earnings form of the dividend model"
        ''' <summary>
        ''' Retention is the share of earnings kept, one minus the payout ratio: a payout of 0.4
        ''' leaves 0.6.
        ''' </summary>
        Public Const cDescriptionRetention As String = "Retention ratio, also known as the Plowback Ratio; entered as a decimal"
        ''' <summary>
        ''' Following the formula in this text, ROE 0.12, retention 0.6 and payout 0.4 give 0.12 x
        ''' 0.6 x 0.4 = 0.0288.
        ''' </summary>
        Public Const cDescriptionFundGrowth As String = "Fundamantal growth rate, calculated as: ROE*RetentionRatio*(1-PayoutRatio)"
        ''' <summary>
        ''' The first four texts in this group also serve as keys in addDescriptions. A lookup must
        ''' therefore use exactly "Return on Assets", "Debt Equity Ratio", "Interest Rate on Debt"
        ''' or "Company Tax Rate".
        ''' </summary>
        Public Const cDescriptionROA As String = "Return on Assets"
        Public Const cDescriptionDebtEquityRatio As String = "Debt Equity Ratio"
        Public Const cDescriptionDebtInterest As String = "Interest Rate on Debt"
        Public Const cDescriptionTaxRate As String = "Company Tax Rate"
        Public Const cDescriptionOwnersEquity As String = "Owners Equity"
        ''' <summary>
        ''' These three ratios multiply to return on equity. For example, 0.05 margin x 1.2 turnover
        ''' x 2.0 multiplier = 0.12.
        ''' </summary>
        Public Const cDescriptionProfitMargin As String = "Net Profit Margin = Net Income/Sales"
        Public Const cDescriptionAssetTurnover As String = "Total Asset Turnover = Sales/Total assets"
        Public Const cDescriptionEquityMultiplier As String = "Financial Leverage Multiplier = Assets/Owners Equity"

        ''' <summary>
        ''' Under the standard CAPM the rate is risk free + beta x equity premium. For example, 0.03
        ''' + 1.2 x 0.05 = 0.09.
        ''' </summary>
        Public Const cDescriptionBeta As String = "Beta for the 1-period model; used to compute the discount rate in the CAPM model"
        Public Const cDescriptionEquityPrem As String = "Equity premium for the 1-period model, entered as a decimal; used to compute the discount rate in the CAPM model"
        Public Const cDescriptionRiskFree As String = "Risk free rate for the 1-period model, entered as a decimal; used to compute the discount rate in the CAPM model"
        ''' <summary>
        ''' These four texts describe the single set of MCPM inputs. The per-stage versions below
        ''' repeat them, one set for stage 1 and one for stage 2.
        ''' </summary>
        Public Const cDescriptionDivYield As String = "Dividend yield, applies to the one-stage model; used to compute the discount rate in the MCPM model"
        Public Const cDescriptionBondYield As String = "Bond yield, applies to the one-stage model; used to compute the discount rate in the MCPM model"
        Public Const cDescriptionVolatility As String = "Volatility, applies to the one-stage model; used to compute the discount rate in the MCPM model"
        Public Const cDescriptionTerm As String = "Bond maturity, applies to the one-stage model; used to compute the discount rate in the MCPM model"

        ''' <summary>
        ''' In the two-stage inputs, every rate, beta and premium comes in a stage-1 and a stage-2
        ''' form. Only stage 1 has a year count.
        ''' </summary>
        Public Const cDescriptionYears1 As String = "Number of years in stage 1, applies to the 2-stage model"
        Public Const cDescriptionGrowthRate1 As String = "Stage 1 growth rate, applies to the 2-stage model, entered as a decimal"
        Public Const cDescriptionGrowthRate2 As String = "Stage 2 growth rate, applies to the 2-stage model, entered as a decimal"
        Public Const cDescriptionDiscountRate1 As String = "Stage 1 user-defined discount rate, applies to the 2-stage model"
        Public Const cDescriptionDiscountRate2 As String = "Stage 2 user-defined discount rate, applies to the 2-stage model"
        ''' <summary>
        ''' Per-stage CAPM inputs combine as in the one-period case. For example, stage 1 with risk
        ''' free 0.03, beta 1.3 and premium 0.05 gives 0.03 + 1.3 x 0.05 = 0.095.
        ''' </summary>
        Public Const cDescriptionBeta1 As String = "Stage 1 Beta, applies to the 2-stage model"
        Public Const cDescriptionRiskFree1 As String = "Stage 1 risk free rate, applies to the 2-stage model"
        Public Const cDescriptionEquityPrem1 As String = "Stage 1 equity premium, applies to the 2-stage model"
        Public Const cDescriptionRiskFree2 As String = "Stage 2 risk free rate, applies to the 2-stage model"
        Public Const cDescriptionBeta2 As String = "Stage 2 Beta, applies to the 2-stage model"
        Public Const cDescriptionEquityPrem2 As String = "Stage 2 equity premium, applies to the 2-stage model"

        ''' <summary>
        ''' MCPM inputs for each stage. They are stored under keys that start with "Stage 1" or
        ''' "Stage 2", so they never collide with the one-stage keys.
        ''' </summary>
        Public Const cDescriptionDivYield1 As String = "MCPM dividend yield in the first stage, applies to the 2-stage model"
        Public Const cDescriptionBondYield1 As String = "MCPM bond yield in the first stage, applies to the 2-stage model"
        Public Const cDescriptionVolatility1 As String = "MCPM volatility in the first stage, applies to the 2-stage model"
        Public Const cDescriptionTerm1 As String = "MCPM bond maturity in the first stage, applies to the 2-stage model"
        Public Const cDescriptionDivYield2 As String = "MCPM dividend yield in the second stage, applies to the 2-stage model"
        Public Const cDescriptionBondYield2 As String = "MCPM bond yield in the second stage, applies to the 2-stage model"
        Public Const cDescriptionVolatility2 As String = "MCPM volatility in the second stage, applies to the 2-stage model"
        Public Const cDescriptionTerm2 As String = "MCPM bond maturity in the second stage, applies to the 2-stage model"

        ''' <summary>
        ''' The wording "source of funds" and "use of funds" in the principal and working-capital
        ''' texts sets their signs. The keys in addDescriptions echo those signs with their "Add"
        ''' and "Less" prefixes.
        ''' </summary>
        Public Const cDescriptionFCFE As String = "Free cash flow to equity"
        Public Const cDescriptionShares As String = "Shares outstanding"
        Public Const cDescriptionNetIncome As String = "Net income"
        Public Const cDescriptionDepAmort As String = "Depreciation and amortization"
        Public Const cDescriptionPrincipal As String = "Change in principal amounts as 'source of funds' so added on"
        Public Const cDescriptionFixed As String = "Capital expenditures"
        Public Const cDescriptionWorkCap As String = "Change in working capital as 'use of funds' so subtracted"

        ''' <summary>
        ''' A debt ratio or target debt ratio of 30% is typed as 0.3.
        ''' </summary>
        Public Const cDescriptionFCF As String = "Free cash flow"
        Public Const cDescriptionDebtRatio As String = "Debt Ratio, entered as a decimal"
        Public Const cDescriptionCapExp As String = "Capital Expenditures'"
        Public Const cDescriptionTDR As String = "Target Debt Ratio, entered as a decimal"

        Public Const cDescriptionOperCashFlow As String = "Cash flow from operations"

        Public Const cDescriptionSector As String = "Sector Code"
        Public Const cDescriptionIndustry As String = "Industry Code"

		''' <summary>
		''' Builds a fresh list on every call, dropping whatever the previous list held. Keys are
		''' the on-screen field labels, and many match the cText constants in modValTutDataSet word
		''' for word ("Annual Dividend", "Total Assets", "Bond Maturity"). A label taken from there
		''' therefore finds its text here only while both spellings stay identical.
		''' </summary>
		Public Sub addDescriptions()
			' The shared field now points at a new, empty list. Code that kept a reference to the
			' previous list object still sees its old contents, not the entries added below.
			descriptions = New clsGARRERIAHashList
			' The key is the label, not the description. "Market Price" finds "Market Price of the
			' Stock".
			descriptions.add("Market Price", cDescriptionPrice)
			descriptions.add("Annual Dividend", cDescriptionDividend)
            ' These are the one-period keys. The two-stage growth and discount rates are stored
            ' under separate "Stage 1" and "Stage 2" keys, so they never overwrite these.
            descriptions.add("Growth Rate", cDescriptionGrowthRate)
            descriptions.add("Discount Rate", cDescriptionDiscountRate)
			descriptions.add("Earnings Per Share", cDescriptionEPS)
			descriptions.add("Dividend Payout Ratio", cDescriptionPayout)
			descriptions.add("Book Value of Equity", cDescriptionBV)
			descriptions.add("Return on Equity", cDescriptionROE)
			descriptions.add("Retention Ratio", cDescriptionRetention)
			descriptions.add("Fundamental Growth", cDescriptionFundGrowth)
			' This key was already added above; BaseSet overwrites it with the same text, so the
			' list still holds one entry for it.
			descriptions.add("Dividend Payout Ratio", cDescriptionPayout)
			' Here the description doubles as the key, so editing any of these four constants also
			' changes the label it is stored under.
			descriptions.add(cDescriptionROA, cDescriptionROA)
			descriptions.add(cDescriptionDebtEquityRatio, cDescriptionDebtEquityRatio)
			descriptions.add(cDescriptionDebtInterest, cDescriptionDebtInterest)
			descriptions.add(cDescriptionTaxRate, cDescriptionTaxRate)
			' The DuPont ratio keys are shorter than their texts. The text adds the formula, for
			' example "= Net Income/Sales".
			descriptions.add("Net Profit Margin", cDescriptionProfitMargin)
			descriptions.add("Total Asset Turnover", cDescriptionAssetTurnover)
			descriptions.add("Financial Leverage Multiplier", cDescriptionEquityMultiplier)

            ' Each key carries the sign its item takes in free cash flow to equity. For example,
            ' 100 net income + 20 depreciation - 30 capital spending - 10 working capital change +
            ' 5 principal change = 85.
            descriptions.add("Free Cash Flow to Equity", cDescriptionFCFE)
            descriptions.add("Net Income", cDescriptionNetIncome)
            descriptions.add("Add Depreciation and Amortization", cDescriptionDepAmort)
            descriptions.add("Less Capital Expenditures", cDescriptionFixed)
            descriptions.add("Less Change in Working Capital", cDescriptionWorkCap)
            descriptions.add("Add Change in Principal Amounts", cDescriptionPrincipal)

            ' Debt Ratio and Target Debt Ratio are different keys with different texts. A label
            ' must name the one it wants.
            descriptions.add("Debt Ratio", cDescriptionDebtRatio)
            ' "Capital Expenditures" and "Less Capital Expenditures" at the cash-flow entries are
            ' separate keys, each mapped to its own constant.
            descriptions.add("Capital Expenditures", cDescriptionCapExp)
            descriptions.add("Target Debt Ratio", cDescriptionTDR)
            ' "Cash Flow from Operations" is a separate key from the free-cash-flow-to-equity
            ' items above and has its own description.
            descriptions.add("Cash Flow from Operations", cDescriptionOperCashFlow)

            ' These are the one-period CAPM keys. Their stage-specific counterparts carry a "Stage
            ' 1" or "Stage 2" prefix, so each of the three labels maps to the one-period text.
            descriptions.add("Beta", cDescriptionBeta)
            descriptions.add("Equity Premium", cDescriptionEquityPrem)
            descriptions.add("Risk Free Rate", cDescriptionRiskFree)

            ' One-stage MCPM inputs; these keys match cTextDivYield, cTextBondYield,
            ' cTextVolatility and cTextTerm.
            descriptions.add("Dividend Yield", cDescriptionDivYield)
            descriptions.add("Bond Yield", cDescriptionBondYield)
            descriptions.add("Volatility", cDescriptionVolatility)
            descriptions.add("Bond Maturity", cDescriptionTerm)

            ' Stage keys run in a fixed pattern, "Stage N" plus the one-period label. The only
            ' exception is "Years in Stage 1", which has no stage-2 pair.
            descriptions.add("Years in Stage 1", cDescriptionYears1)
            descriptions.add("Stage 1 Growth Rate", cDescriptionGrowthRate1)
            descriptions.add("Stage 2 Growth Rate", cDescriptionGrowthRate2)
            descriptions.add("Stage 1 Discount Rate", cDescriptionDiscountRate1)
            descriptions.add("Stage 2 Discount Rate", cDescriptionDiscountRate2)
            descriptions.add("Stage 1 Beta", cDescriptionBeta1)
            descriptions.add("Stage 1 Risk Free Rate", cDescriptionRiskFree1)
            descriptions.add("Stage 1 Equity Premium", cDescriptionEquityPrem1)
            descriptions.add("Stage 2 Beta", cDescriptionBeta2)
            descriptions.add("Stage 2 Risk Free Rate", cDescriptionRiskFree2)
            descriptions.add("Stage 2 Equity Premium", cDescriptionEquityPrem2)

            ' The MCPM stage keys follow the same "Stage N" prefix pattern as the CAPM stage keys,
            ' so they coexist with the unprefixed one-stage keys.
            descriptions.add("Stage 1 Dividend Yield", cDescriptionDivYield1)
            descriptions.add("Stage 1 Bond Yield", cDescriptionBondYield1)
            descriptions.add("Stage 1 Volatility", cDescriptionVolatility1)
            descriptions.add("Stage 1 Bond Maturity", cDescriptionTerm1)
            descriptions.add("Stage 2 Dividend Yield", cDescriptionDivYield2)
            descriptions.add("Stage 2 Bond Yield", cDescriptionBondYield2)
            descriptions.add("Stage 2 Volatility", cDescriptionVolatility2)
            descriptions.add("Stage 2 Bond Maturity", cDescriptionTerm2)

            ' Merton option-model inputs. These five keys equal cTextAssets through
            ' cTextInterestRate in modValTutDataSet, which label stock columns 52-56.
            descriptions.add("Total Assets", cDescriptionAssets)
            descriptions.add("Asset Volatility", cDescriptionAssetVol)
            descriptions.add("Face Value of Debt", cDescriptionDebt)
            descriptions.add("Debt Maturity", cDescriptionDebtMaturity)
            ' "Risk Free Interest Rate" differs from the "Risk Free Rate" key added earlier. The
            ' two entries coexist, and each returns its own text: one for the option model, one
            ' for CAPM.
            descriptions.add("Risk Free Interest Rate", cDescriptionInterestRate)
        End Sub
		
	End Module
