Option Explicit On

Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Base dividend model where the annual dividend is an input. Subclasses override reCalcDiv to
''' derive the dividend and store it as the imputed "Annual Dividend", which calculate1 and
''' calculate2 then discount.
''' </summary>
Public Class clsModelDiv1
    Implements modValuation.IModelType

#Region "Data"
    ''' <summary>
    ''' Holds the model value from the most recent calculate1 or calculate2 call. The subclasses'
    ''' writeAdditional reads it for implied ratios, so those ratios reflect whichever calculation
    ''' last ran.
    ''' </summary>
    Friend myValue As Single
    ''' <summary>
    ''' Implied expected return and implied growth rate from the last calculate call. When a result
    ''' is -998 or below, the grid shows N/A, but the field still keeps the raw number, and
    ''' writeAdditional in clsModelDivEarnings1 tests myImpGrowth directly.
    ''' </summary>
    Friend myImpER, myImpGrowth As Single
    Friend boolSteadyState, boolImputed As Boolean
    ''' <summary>
    ''' Passed as the last argument to twoStage, twoStageER and twoStageEG in calculate2. The
    ''' one-stage path in calculate1 never reads it.
    ''' </summary>
    Friend secondStageInitValue As Single = 0


    ''' <summary>
    ''' Exposes boolSteadyState through IModelType. None of the methods of these classes branch on
    ''' it.
    ''' </summary>
    Property steadyState() As Boolean Implements modValuation.IModelType.steadyState
        Get
            Return boolSteadyState
        End Get
        Set(ByVal value As Boolean)
            boolSteadyState = value
        End Set
    End Property


    ''' <summary>
    ''' Reads back the "Calculated Value" text that calculate1 or calculate2 wrote to the grid, and
    ''' sets the status label from its sign. Because it reads the grid text rather than myValue, it
    ''' reflects whatever was last displayed.
    ''' </summary>
    Sub checkCalcValue(ByVal lbl As System.Windows.Forms.Label, ByVal grd As clsGrdData) Implements modValuation.IModelType.checkCalcValue
        Dim sVal As String = getGridValue("Calculated Value", grd)
        ' An empty value means nothing has been calculated yet, so the label is left as it is.
        If sVal = "" Then Exit Sub

        ' A value of exactly zero is not negative, so it gets the empty green label.
        If myToSingle(sVal) < 0 Then
            setlabeltext(lbl, "The calculated value is negative; this can occur if the growth rate is greater than the discount rate, or if the quantity being discounted (e.g. dividends) is negative", System.Drawing.Color.Red, System.Drawing.Color.White)
        Else
            setlabeltext(lbl, "", System.Drawing.Color.LightGreen, System.Drawing.Color.Black)
        End If
    End Sub


    ''' <summary>
    ''' Writes one label/value pair into the two-column grid, with column 0 holding the label and
    ''' column 1 the formatted number. Unlike setGrid, it also colours the label cell by the sign of
    ''' the value, which is why every dividend row goes through it.
    ''' </summary>
    Sub setGridDividend(ByVal fieldName As String, ByVal fieldValue As Single, ByVal grd As clsGrdData, ByVal clr As Color)
        Dim r As clsGrdRow, strOut As String
        ' Decimal places shrink as the value grows: 123.456 shows as "123.46", 30.1234 as "30.123"
        ' and 0.123456 as "0.12346".
        If Math.Abs(fieldValue) > 100 Then
            ' The tests are strict greater-than, so exactly 100 falls to the three-place branch
            ' and exactly 25 to the five-place branch.
            strOut = FormatNumber(fieldValue, 2)
        ElseIf Math.Abs(fieldValue) > 25 Then
            strOut = FormatNumber(fieldValue, 3)
        Else
            strOut = FormatNumber(fieldValue, 5)
        End If
        ' Updates the first row whose label matches. A new row is only appended when no row has
        ' this label.
        For Each r In grd.rows
            ' Rows are matched on the exact label text, so a label spelled differently from an
            ' existing row adds a second row instead of updating it.
            If r.cells.Item(0).value = fieldName Then
                ' The value cell takes the caller's colour (input or imputed). The label cell
                ' colour depends only on the sign of the value.
                r.cells.Item(1).style.backColor = clr
                ' A zero or negative dividend turns the label cell red, so a derived dividend that
                ' makes no sense stands out.
                If fieldValue > 0 Then
                    r.cells.Item(0).style.backColor = inputColor
                Else
                    r.cells.Item(0).style.backColor = Color.Red
                End If
                r.cells(1).value = strOut
                Exit Sub
            End If
        Next r
        ' Reached only when the loop finds no row with this label, including when the grid is
        ' empty. The new row is appended at the end.
        r = New clsGrdRow
        r.cells.Item(0).value = fieldName
        r.cells.Item(1).value = strOut
        r.cells.Item(1).style.backColor = clr
        If fieldValue > 0 Then
            r.cells.Item(0).style.backColor = inputColor
        Else
            r.cells.Item(0).style.backColor = Color.Red
        End If
        grd.rows.Add(r)
    End Sub

#End Region

#Region "Calculations and Parameters"

    ''' <summary>
    ''' Takes the entered Annual Dividend and only displays it. It does not call setImputedValue, so
    ''' calculate1 discounts whatever getImputedValue("Annual Dividend") already holds for the
    ''' security.
    ''' </summary>
    Overridable Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) Implements modValuation.IModelType.reCalcDiv
        setGridDividend("Annual Dividend", cSecurity.getValue("Annual Dividend"), grd, inputColor)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Displays the entered growth rate unchanged. The Fund subclasses override this to derive
    ''' growth from the stored Return on Equity instead.
    ''' </summary>
    Overridable Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) Implements modValuation.IModelType.reCalcGrowthRate
        setGrid("Growth Rate", cSecurity.getValue("Growth Rate"), grd, inputColor)
    End Sub
    ''' <summary>
    ''' Same as reCalcGrowthRate, but for the stage-one growth rate that the two-stage calculation
    ''' uses.
    ''' </summary>
    Overridable Sub reCalcGrowthRate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) Implements modValuation.IModelType.reCalcGrowthRate1
        setGrid("Stage 1 Growth Rate", cSecurity.getValue("Stage 1 Growth Rate"), grd, inputColor)
    End Sub
    ''' <summary>
    ''' Tells callers which rate inputs the model takes: the first rate is needed and the second is
    ''' not. No subclass in this file overrides either function.
    ''' </summary>
    Overridable Function needsRate1() As Boolean Implements modValuation.IModelType.needsRate1
        Return True
    End Function
    Overridable Function needsRate2() As Boolean Implements modValuation.IModelType.needsRate2
        Return False
    End Function
    ''' <summary>
    ''' No subclass in this file overrides hasDetails, so each of these models offers details
    ''' through showDetails.
    ''' </summary>
    Overridable Function hasDetails() As Boolean Implements modValuation.IModelType.hasDetails
        Return True
    End Function
    ''' <summary>
    ''' Passes True as the third argument to oneStageDetails. The three cash-flow models override
    ''' this method to pass False.
    ''' </summary>
    Overridable Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String) Implements modValuation.IModelType.showDetails
        modValuation.oneStageDetails(cSecurity, frm, True, strLabel)
    End Sub
    ''' <summary>
    ''' One-stage path. It refreshes the dividend and growth rows with clearGrid False, then
    ''' produces three results: the model value, the implied expected return and the implied growth
    ''' rate.
    ''' </summary>
    Overridable Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) Implements modValuation.IModelType.calculate1
        reCalcDiv(cSecurity, grd, False)
        reCalcGrowthRate(cSecurity, grd, False)

        ' reCalcDiv and reCalcGrowthRate must run first. They write the imputed dividend and
        ' growth rate that this formula reads.
        myValue = oneStage(cSecurity.getImputedValue("Annual Dividend"), cSecurity.getImputedValue("Growth Rate"), cSecurity.getImputedValue("Discount Rate"))
        setGrid("Calculated Value", myValue, grd, calcColor)
        ' Unlike the valuation above, this call takes the market price and leaves out the discount
        ' rate. The growth call below swaps those roles, taking the discount rate and leaving out
        ' growth. The literal 1 passed here also appears in every ER and EG call in this class.
        myImpER = oneStageER(cSecurity.getImputedValue("Market Price"), 1, cSecurity.getImputedValue("Annual Dividend"), cSecurity.getImputedValue("Growth Rate"))
        ' Results of -998 or below are shown as N/A instead of a number.
        If myImpER > -998 Then
            setGrid("Implied Expected Return", myImpER, grd, calcColor)
        Else
            setGrid("Implied Expected Return", "N/A", grd, calcColor)
        End If

        myImpGrowth = oneStageEG(cSecurity.getImputedValue("Market Price"), 1, cSecurity.getImputedValue("Annual Dividend"), cSecurity.getImputedValue("Discount Rate"))
        If myImpGrowth > -998 Then
            setGrid("Implied Growth Rate", myImpGrowth, grd, calcColor)
        Else
            setGrid("Implied Growth Rate", "N/A", grd, calcColor)
        End If
    End Sub

    ''' <summary>
    ''' Two-stage path. It reads stage 1 and stage 2 growth and discount rates from the imputed
    ''' values, so whatever stores them must run before this method.
    ''' </summary>
    Overridable Sub calculate2(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) Implements modValuation.IModelType.calculate2
        reCalcDiv(cSecurity, grd, True)
        reCalcGrowthRate(cSecurity, grd, True)

        ' secondStageInitValue is 0 unless something sets this Friend field before the call.
        myValue = twoStage(cSecurity.getImputedValue("Annual Dividend"), cSecurity.getImputedValue("Stage 1 Growth Rate"), cSecurity.getImputedValue("Stage 1 Discount Rate"), cSecurity.getValue("Years in Stage 1"), cSecurity.getImputedValue("Stage 2 Growth Rate"), cSecurity.getImputedValue("Stage 2 Discount Rate"), secondStageInitValue)
        setGrid("Calculated Value", myValue, grd, calcColor)


        ' Mirrors calculate1's pairing on two stages. The ER call takes both stage growth rates
        ' but no discount rates, and the EG call below takes both stage discount rates but no
        ' growth rates. Both take the market price and Years in Stage 1 through getValue.
        myImpER = twoStageER(cSecurity.getValue("Market Price"), 1, cSecurity.getImputedValue("Annual Dividend"), cSecurity.getImputedValue("Stage 1 Growth Rate"), cSecurity.getValue("Years in Stage 1"), cSecurity.getImputedValue("Stage 2 Growth Rate"), secondStageInitValue)
        If myImpER > -998 Then
            setGrid("Implied Expected Return", myImpER, grd, calcColor)
        Else
            setGrid("Implied Expected Return", "N/A", grd, calcColor)
        End If
        myImpGrowth = twoStageEG(cSecurity.getValue("Market Price"), 1, cSecurity.getImputedValue("Annual Dividend"), cSecurity.getImputedValue("Stage 1 Discount Rate"), cSecurity.getValue("Years in Stage 1"), cSecurity.getImputedValue("Stage 2 Discount Rate"), secondStageInitValue)
        If myImpGrowth > -998 Then
            setGrid("Implied Growth Rate", myImpGrowth, grd, calcColor)
        Else
            setGrid("Implied Growth Rate", "N/A", grd, calcColor)
        End If
    End Sub

    ''' <summary>
    ''' setParameters is the entry point that builds or refreshes the parameter rows before any
    ''' calculation.
    ''' </summary>
    Overridable Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean Implements modValuation.IModelType.setParameters
        ' The grid is only rebuilt when clearGrid is set. Otherwise the existing rows are
        ' refreshed in place. Always returns True.
        If clearGrid Then initializeGrid(cSecurity, grd, True)
        ' The dividend must be set before growth, because the Fund subclasses compute growth from
        ' the Return on Equity that their reCalcDiv stores with setImputedValue.
        reCalcDiv(cSecurity, grd, clearGrid)
        reCalcGrowthRate(cSecurity, grd, clearGrid)
        Return True
    End Function

    ''' <summary>
    ''' Has no Implements clause, so it is reached only through this class and its subclasses. It
    ''' overwrites the named row with the raw entered value and the caller's colour, replacing any
    ''' imputed figure shown there.
    ''' </summary>
    Overridable Sub replaceParameter(ByVal cSecurity As clsSecurity, ByVal strField As String, ByVal clr As Color, ByVal grd As clsGrdData)
        ' Uses the entered value, not any imputed one.
        Dim fv As Single = cSecurity.getValue(strField)
        setGrid(strField, fv, grd, clr)
    End Sub

    ''' <summary>
    ''' The base model adds no extra rows. Subclasses override this to append ratios such as P/E,
    ''' PEG and PBV after a calculation.
    ''' </summary>
    Overridable Sub writeAdditional(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) Implements modValuation.IModelType.writeAdditional
        Exit Sub
    End Sub

    ''' <summary>
    ''' These three functions are not Overridable and forward unchanged to setRate1, setRate2 and
    ''' setRate. Every model in this file therefore handles rate-type changes the same way.
    ''' </summary>
    Function setRateType1(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean Implements modValuation.IModelType.setRateType1
        Return setRate1(cRateType, cSecurity, grd)
    End Function
    Function setRateType2(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean Implements modValuation.IModelType.setRateType2
        Return setRate2(cRateType, cSecurity, grd)
    End Function
    Function setRateType(ByVal cRateType As String, ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData) As Boolean Implements modValuation.IModelType.setRateType
        Return setRate(cRateType, cSecurity, grd)
    End Function


#End Region
End Class

''' <summary>
''' Derives the dividend from earnings per share and the payout ratio. After a calculation, it adds
''' price-to-earnings and PEG ratios computed from both the market price and the model value.
''' </summary>
Public Class clsModelDivEarnings1
    Inherits clsModelDiv1

    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)

        ' Earnings per share is shown in the input colour, while the payout ratio is shown in the
        ' imputed colour.
        setGrid("Earnings Per Share", cSecurity.getValue("Earnings Per Share"), grd, inputColor)
        setGrid("Dividend Payout Ratio", cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)

        ' Dividend = EPS × payout. For example, EPS 4.00 at payout 0.40 gives 1.60.
        cSecurity.setImputedValue("Annual Dividend", cSecurity.getValue("Earnings Per Share") * cSecurity.getValue("Dividend Payout Ratio"))
        setGridDividend("Annual Dividend", cSecurity.getImputedValue("Annual Dividend"), grd, imputedColor)

    End Sub

    Public Overrides Sub writeAdditional(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        ' Ratios are only shown for positive EPS. Zero EPS would divide by zero, and a negative
        ' P/E is shown as N/A.
        If cSecurity.getValue("Earnings Per Share") > 0 Then
            ' FormatNumber turns the ratio into a five-place string before it reaches setGrid.
            ' Price 50 with EPS 2.50 shows as 20.00000.
            setGrid("P/E Ratio", FormatNumber(cSecurity.getValue("Market Price") / cSecurity.getValue("Earnings Per Share"), 5), grd, calcColor)
            ' myValue and myImpGrowth come from the last calculate call, so this must run after
            ' it.
            setGrid("Implied P/E Ratio", FormatNumber(myValue / cSecurity.getValue("Earnings Per Share"), 5), grd, calcColor)
        Else
            setGrid("P/E Ratio", "N/A", grd, calcColor)
            setGrid("Implied P/E Ratio", "N/A", grd, calcColor)
        End If

        ' PEG also needs positive implied growth. Zero growth would make the divisor zero, and
        ' negative growth would give a negative ratio, so both cases show N/A.
        If cSecurity.getValue("Earnings Per Share") > 0 And myImpGrowth > 0 Then
            ' Growth is scaled to percent. Price 50 and EPS 2.50 give a P/E of 20; at implied
            ' growth 0.08 the PEG is 20 / 8 = 2.5.
            setGrid("PEG Ratio", FormatNumber(cSecurity.getValue("Market Price") / cSecurity.getValue("Earnings Per Share") / (myImpGrowth * 100), 5), grd, calcColor)
            ' Uses the model value in place of the price. A model value of 60 with EPS 2.50 and
            ' implied growth 0.08 gives 24 / 8 = 3.
            setGrid("Implied PEG Ratio", FormatNumber(myValue / cSecurity.getValue("Earnings Per Share") / (myImpGrowth * 100), 5), grd, calcColor)
        Else
            setGrid("PEG Ratio", "N/A", grd, calcColor)
            setGrid("Implied PEG Ratio", "N/A", grd, calcColor)
        End If

    End Sub
End Class

''' <summary>
''' Keeps the book-value dividend of clsModelDivROE1 but replaces the entered growth rate with ROE ×
''' retention. This sustainable growth is written both to the grid and to the imputed Growth Rate,
''' which calculate1 then discounts with.
''' </summary>
Public Class clsModelDivROEFund1
    Inherits clsModelDivROE1

    Public Overrides Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        ' Reads the imputed Return on Equity, so reCalcDiv must have run first; calculate1 keeps
        ' that order.
        Dim c As Single = cSecurity.getImputedValue("Return on Equity")
        ' The displayed retention ratio is recomputed from the payout ratio on each call, so it
        ' tracks the payout row rather than being stored anywhere.
        setGrid("Retention Ratio", 1 - cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)
        ' Growth = ROE × retention. ROE 0.15 with payout 0.40 gives retention 0.60 and growth
        ' 0.09.
        c *= (1 - cSecurity.getValue("Dividend Payout Ratio"))
        cSecurity.setImputedValue("Growth Rate", c)
        setGrid("Growth Rate", c, grd, imputedColor)
    End Sub
    ''' <summary>
    ''' Same derivation as reCalcGrowthRate, but stored as the Stage 1 Growth Rate that calculate2
    ''' reads. It relies on the same imputed Return on Equity.
    ''' </summary>
    Public Overrides Sub reCalcGrowthRate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Dim c As Single = cSecurity.getImputedValue("Return on Equity")
        setGrid("Retention Ratio", 1 - cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)
        c *= (1 - cSecurity.getValue("Dividend Payout Ratio"))
        cSecurity.setImputedValue("Stage 1 Growth Rate", c)
        setGrid("Stage 1 Growth Rate", c, grd, imputedColor)
    End Sub
End Class
''' <summary>
''' Derives the dividend from book value, the security's return on equity and the payout ratio, then
''' adds a price-to-book ratio after calculation.
''' </summary>
Public Class clsModelDivROE1
    Inherits clsModelDiv1

    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)

        setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)
        ' getROE is displayed as returned, in the calculated colour. It is passed through
        ' myToSingle below before any arithmetic or storage.
        setGrid("Return on Equity", cSecurity.getROE, grd, calcColor)

        setGrid("Dividend Payout Ratio", cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)

        ' Dividend = book value × ROE × payout. For example, 20 × 0.15 × 0.40 = 1.20.
        Dim sv As Single = cSecurity.getValue("Book Value of Equity") * myToSingle(cSecurity.getROE) * cSecurity.getValue("Dividend Payout Ratio")
        ' Stored so that clsModelDivROEFund1 can build its growth rate from the same figure used
        ' for the dividend.
        cSecurity.setImputedValue("Return on Equity", myToSingle(cSecurity.getROE))
        cSecurity.setImputedValue("Annual Dividend", sv)

        setGridDividend("Annual Dividend", cSecurity.getImputedValue("Annual Dividend"), grd, imputedColor)

    End Sub

    Public Overrides Sub writeAdditional(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        ' Price-to-book is market price over book value, for example 30 / 20 = 1.5, formatted to
        ' five places.
        setGrid("PBV Ratio", FormatNumber(cSecurity.getValue("Market Price") / cSecurity.getValue("Book Value of Equity"), 5), grd, calcColor)

    End Sub

End Class
''' <summary>
''' Builds return on equity from return on assets by adding a leverage term based on the
''' debt-to-equity ratio and the after-tax cost of debt. It then derives the dividend from that ROE,
''' book value and the payout ratio.
''' </summary>
Public Class clsModelDivROA1
    Inherits clsModelDiv1

    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)

        setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)
        setGrid("Return on Assets", cSecurity.getROA, grd, calcColor)
        setGrid("Debt Equity Ratio", cSecurity.getValue("Debt Equity Ratio"), grd, inputColor)
        setGrid("Interest Rate on Debt", cSecurity.getValue("Interest Rate on Debt"), grd, inputColor)
        setGrid("Company Tax Rate", cSecurity.getValue("Company Tax Rate"), grd, inputColor)

        setGrid("Dividend Payout Ratio", cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)

        Dim ROA As Single
        Dim DER, I, T, ROA_E As Single
        ' getROA is read once into a Single here, while the grid row above shows getROA as
        ' returned.
        ROA = cSecurity.getROA
        DER = cSecurity.getValue("Debt Equity Ratio")
        I = cSecurity.getValue("Interest Rate on Debt")
        T = cSecurity.getValue("Company Tax Rate")
        ' ROE = ROA + D/E × (ROA − after-tax interest rate). With ROA 0.10, D/E 0.5, rate 0.06 and
        ' tax 0.30: 0.10 + 0.5 × (0.10 − 0.042) = 0.129.
        ROA_E = (ROA + DER * (ROA - I * (1 - T)))
        setGrid("Return on Equity", ROA_E, grd, imputedColor)
        ' Stored so that clsModelDivROAFund1 can derive growth from it.
        cSecurity.setImputedValue("Return on Equity", ROA_E)

        ' Book value × leveraged ROE × payout. Book 20 with ROE 0.129 and payout 0.40 gives 20 ×
        ' 0.129 × 0.40 = 1.032.
        Dim sv As Single = cSecurity.getValue("Book Value of Equity") * ROA_E * cSecurity.getValue("Dividend Payout Ratio")
        cSecurity.setImputedValue("Annual Dividend", sv)

        setGridDividend("Annual Dividend", cSecurity.getImputedValue("Annual Dividend"), grd, imputedColor)

    End Sub
    Public Overrides Sub writeAdditional(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        ' Same price-to-book row as the other book-value models: market price divided by book
        ' value, to five places.
        setGrid("PBV Ratio", FormatNumber(cSecurity.getValue("Market Price") / cSecurity.getValue("Book Value of Equity"), 5), grd, calcColor)

    End Sub

End Class
''' <summary>
''' Takes the leveraged ROE that clsModelDivROA1 stores and turns it into growth as ROE × (1 −
''' payout). ROE 0.129 with payout 0.40 gives 0.0774.
''' </summary>
Public Class clsModelDivROAFund1
    Inherits clsModelDivROA1

    Public Overrides Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        ' Depends on reCalcDiv having stored the Return on Equity first.
        Dim c As Single = cSecurity.getImputedValue("Return on Equity")
        setGrid("Retention Ratio", 1 - cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)
        c *= (1 - cSecurity.getValue("Dividend Payout Ratio"))
        cSecurity.setImputedValue("Growth Rate", c)
        setGrid("Growth Rate", c, grd, imputedColor)
    End Sub
    ''' <summary>
    ''' Stage-one version of the same derivation. It writes the Stage 1 Growth Rate from the same
    ''' imputed Return on Equity.
    ''' </summary>
    Public Overrides Sub reCalcGrowthRate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Dim c As Single = cSecurity.getImputedValue("Return on Equity")
        setGrid("Retention Ratio", 1 - cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)
        c *= (1 - cSecurity.getValue("Dividend Payout Ratio"))
        cSecurity.setImputedValue("Stage 1 Growth Rate", c)
        setGrid("Stage 1 Growth Rate", c, grd, imputedColor)
    End Sub
End Class
''' <summary>
''' Builds return on equity as the product of profit margin, asset turnover and the leverage
''' multiplier, then derives the dividend as book value × ROE × payout.
''' </summary>
Public Class clsModelDivDupont1
    Inherits clsModelDiv1

    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)

        setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)

        Dim PM, TA, DL, ROE As Single
        PM = cSecurity.getValue("Net Profit Margin")
        ' Asset turnover comes from getAssetTurnover rather than getValue, though the row below
        ' still shows it in the input colour.
        TA = cSecurity.getAssetTurnover
        DL = cSecurity.getValue("Financial Leverage Multiplier")

        setGrid("Net Profit Margin", PM, grd, inputColor)
        setGrid("Total Asset Turnover", TA, grd, inputColor)
        setGrid("Financial Leverage Multiplier", DL, grd, inputColor)

        setGrid("Dividend Payout Ratio", cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)

        ' ROE = margin × turnover × leverage multiplier. For example, 0.08 × 1.25 × 2.0 = 0.20.
        ROE = PM * TA * DL
        ' Stored so that clsModelDivDupontFund1 can derive growth from it.
        cSecurity.setImputedValue("Return on Equity", ROE)

        setGrid("Return on Equity", ROE, grd, imputedColor)


        ' Book 20 with ROE 0.20 and payout 0.40 gives a dividend of 20 × 0.20 × 0.40 = 1.60.
        Dim sv As Single = cSecurity.getValue("Book Value of Equity") * ROE * cSecurity.getValue("Dividend Payout Ratio")
        cSecurity.setImputedValue("Annual Dividend", sv)
        setGridDividend("Annual Dividend", cSecurity.getImputedValue("Annual Dividend"), grd, imputedColor)

    End Sub

    Public Overrides Sub writeAdditional(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        ' Price-to-book row: market price over book value, to five places.
        setGrid("PBV Ratio", FormatNumber(cSecurity.getValue("Market Price") / cSecurity.getValue("Book Value of Equity"), 5), grd, calcColor)

    End Sub

End Class
''' <summary>
''' Growth is taken from the Dupont ROE that clsModelDivDupont1 stores. ROE 0.20 with payout 0.40
''' gives retention 0.60 and growth 0.12.
''' </summary>
Public Class clsModelDivDupontFund1
    Inherits clsModelDivDupont1

    Public Overrides Sub reCalcGrowthRate(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        ' Depends on reCalcDiv having stored the Return on Equity first.
        Dim c As Single = cSecurity.getImputedValue("Return on Equity")
        setGrid("Retention Ratio", 1 - cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)
        c *= (1 - cSecurity.getValue("Dividend Payout Ratio"))
        cSecurity.setImputedValue("Growth Rate", c)
        setGrid("Growth Rate", c, grd, imputedColor)
    End Sub
    ''' <summary>
    ''' Writes the same product to the Stage 1 Growth Rate for the two-stage path.
    ''' </summary>
    Public Overrides Sub reCalcGrowthRate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Dim c As Single = cSecurity.getImputedValue("Return on Equity")
        setGrid("Retention Ratio", 1 - cSecurity.getValue("Dividend Payout Ratio"), grd, imputedColor)
        c *= (1 - cSecurity.getValue("Dividend Payout Ratio"))
        cSecurity.setImputedValue("Stage 1 Growth Rate", c)
        setGrid("Stage 1 Growth Rate", c, grd, imputedColor)
    End Sub
End Class
''' <summary>
''' Values free cash flow to equity by storing it as the imputed Annual Dividend, so the inherited
''' calculate methods discount it unchanged.
''' </summary>
Public Class clsModelFCFE1
    Inherits clsModelDiv1

    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)

        setGrid("Free Cash Flow to Equity", cSecurity.getValue("Free Cash Flow to Equity"), grd, inputColor)

        ' FCFE is discounted as the dividend. No dividend row is written, so the red check in
        ' setGridDividend does not apply.
        cSecurity.setImputedValue("Annual Dividend", cSecurity.getValue("Free Cash Flow to Equity"))

        Exit Sub
    End Sub

    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        ' Cash-flow models pass False here where the dividend models pass True.
        modValuation.oneStageDetails(cSecurity, frm, False, strLabel)
    End Sub

End Class

''' <summary>
''' Derives free cash flow to equity from free cash flow, the debt ratio and capital expenditures.
''' The result is displayed with setGrid rather than setGridDividend, so a negative result does not
''' turn its label red.
''' </summary>
Public Class clsModelFCF1
    Inherits clsModelDiv1

    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)

        setGrid("Free Cash Flow", cSecurity.getValue("Free Cash Flow"), grd, inputColor)
        setGrid("Debt Ratio", cSecurity.getValue("Debt Ratio"), grd, inputColor)
        setGrid("Capital Expenditures", cSecurity.getValue("Capital Expenditures"), grd, inputColor)

        ' FCFE = FCF + debt ratio × capex. For example, 100 + 0.3 × 50 = 115.
        Dim sv As Single = cSecurity.getValue("Free Cash Flow") + cSecurity.getValue("Debt Ratio") * cSecurity.getValue("Capital Expenditures")

        ' Stored under Annual Dividend because calculate1 and calculate2 only read that name as
        ' the quantity to discount.
        cSecurity.setImputedValue("Annual Dividend", sv)
        setGrid("Free Cash Flow to Equity", sv, grd, imputedColor)

    End Sub
    ''' <summary>
    ''' Passes False, like the other cash-flow models, instead of the True used by the dividend
    ''' models.
    ''' </summary>
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        modValuation.oneStageDetails(cSecurity, frm, False, strLabel)
    End Sub
End Class

''' <summary>
''' Builds free cash flow to equity from net income in two visible stages: gross cash flow first,
''' then the adjustments for capital spending, working capital and principal changes.
''' </summary>
Public Class clsModelFCF_INC_NoTDR1
    Inherits clsModelDiv1

    Public Overrides Sub reCalcDiv(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean)
        Dim sv, gcf As Single

        setGrid("Net Income", cSecurity.getValue("Net Income"), grd, inputColor)
        setGrid("Add Depreciation and Amortization", cSecurity.getValue("Add Depreciation and Amortization"), grd, inputColor)
        setGrid("Other Adjustments", cSecurity.getValue("Other Adjustments"), grd, inputColor)

        ' Gross cash flow = net income + depreciation and amortization + other adjustments. For
        ' example, 100 + 20 + 5 = 125.
        gcf = cSecurity.getValue("Net Income")
        gcf += cSecurity.getValue("Add Depreciation and Amortization")
        gcf += cSecurity.getValue("Other Adjustments")
        ' The gross figure is only displayed. The final value below starts again from the local
        ' gcf, not from the grid.
        setGrid("Gross Cash Flow to Equity", gcf, grd, imputedColor)

        setGrid("Less Capital Expenditures", cSecurity.getValue("Less Capital Expenditures"), grd, inputColor)
        setGrid("Less Change in Working Capital", cSecurity.getValue("Less Change in Working Capital"), grd, inputColor)
        setGrid("Add Change in Principal Amounts", cSecurity.getValue("Add Change in Principal Amounts"), grd, inputColor)

        ' The "Less" fields are entered as positive amounts and subtracted here. 125 + 10 − 40 −
        ' 15 = 80.
        sv = gcf
        ' Principal changes enter with a plus sign, as the "Add" label says. The two "Less" fields
        ' are subtracted, so their entered signs are reversed here.
        sv += cSecurity.getValue("Add Change in Principal Amounts")
        sv -= cSecurity.getValue("Less Capital Expenditures")
        sv -= cSecurity.getValue("Less Change in Working Capital")

        setGrid("Derived Free Cash Flow to Equity", sv, grd, imputedColor)
        ' This becomes the amount calculate1 and calculate2 discount. As in clsModelFCF1, it is
        ' shown with setGrid, so its sign does not colour the label.
        cSecurity.setImputedValue("Annual Dividend", sv)

        Exit Sub
    End Sub

    ''' <summary>
    ''' Passes False to oneStageDetails, matching the other cash-flow models.
    ''' </summary>
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)
        modValuation.oneStageDetails(cSecurity, frm, False, strLabel)
    End Sub
End Class
