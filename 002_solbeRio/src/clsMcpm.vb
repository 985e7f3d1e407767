''' <summary>
''' The MCPM rate prices a put struck at the forward breakeven price. It spreads that put's cost,
''' relative to price, over the bond's annuity factor and adds the result to the bond yield.
''' </summary>
Public Class clsMCPM
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Dividend Yield", cSecurity.getValue("Dividend Yield"), grd, inputColor)
        Call setGrid("Bond Yield", cSecurity.getValue("Bond Yield"), grd, inputColor)
        Call setGrid("Bond Maturity", cSecurity.getValue("Bond Maturity"), grd, inputColor)
        Call setGrid("Volatility", cSecurity.getValue("Volatility"), grd, inputColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim bondYield As Single
        Dim MCG_Rate As Single
        Dim bondMat As Single
        Dim price As Single
        Dim div_Yield As Single
        Dim MCP As Single
        Dim volatil As Single
        Dim P_Price As Single
        Dim P_ratio As Single
        Dim V_Bond As Single
        Dim V_Bond_pv As Single
        Dim Implied_ER As Single

        'extract parameters
        price = cSecurity.getValue("Market Price")
        div_Yield = cSecurity.getValue("Dividend Yield")
        bondYield = cSecurity.getValue("Bond Yield")
        bondMat = cSecurity.getValue("Bond Maturity")
        volatil = cSecurity.getValue("Volatility")

        'calculate minimal capital gain rate 
        MCG_Rate = bondYield - div_Yield
        ' The unfloored rate is displayed. The zero floor below only affects the breakeven price
        ' and the put strike.
        Call setGrid("Minimal Capital Gain Rate", MCG_Rate, grd, calcColor)
        ' For example, bond yield 0.04 and dividend yield 0.06 show -0.02 but compound at 0, so
        ' the strike equals today's price.
        If MCG_Rate < 0 Then MCG_Rate = 0

        'calculate minimal capital gain to satisfy the condition: Bond yield = yeild on portfolio to equity owners
        MCP = price * ((1 + MCG_Rate) ^ bondMat)

        'record parameter
        Call setGrid("Forward Breakeven Price", MCP, grd, calcColor)

        'calculate put value using MCP as an exercise price
        P_Price = solbeRio.BSOP(price, volatil, div_Yield, bondYield, MCP, bondMat, 1)       'put value
        Call setGrid("Put Value", P_Price, grd, calcColor)

        'extract ralative value of put 
        P_ratio = P_Price / price

        'calculate present value of unit of bond investment
        V_Bond = 1 / bondYield

        'calculate bond maturity value that is discounted to present
        V_Bond_pv = ((1 + bondYield) ^ bondMat) * bondYield

        'calculate incremental return on equity -V_Bond_pv as the inverse here
        V_Bond_pv = 1 / V_Bond_pv

        'if the condition is satisfied in positive number, calculate the implied expected return to the equity owners
        If (V_Bond - V_Bond_pv) > 0 Then
            'calculate the implied expected return to the equity owners --> Required rate of return via MCPM
            Implied_ER = P_ratio / (V_Bond - V_Bond_pv)
            ' The divisor equals the T-year annuity factor 1/y − 1/(y(1+y)^T); for y = 0.05 and T
            ' = 10 it is 20 − 12.28 = 7.72.
            Call setGrid("Excess Equity Return", Implied_ER, grd, calcColor)

            'calculate the expected return 
            Implied_ER = Implied_ER + bondYield
        Else
            Call setGrid("Excess Equity Return", "N/A", grd, calcColor)
            ' -999 marks no result. It is still written as the MCPM rate and feeds the implied
            ' beta below.
            Implied_ER = -999
        End If

        'record the expected return
        Call setGrid("MCPM Discount Rate", Implied_ER, grd, calcColor)

        ' CAPM inputs are written here so the implied beta can sit beside the CAPM rate in this
        ' grid.
        Call setGrid("Risk Free Rate", cSecurity.getValue("Risk Free Rate"), grd, inputColor)
        Call setGrid("Beta", cSecurity.getValue("Beta"), grd, inputColor)
        Call setGrid("Equity Premium", cSecurity.getValue("Equity Premium"), grd, inputColor)

        Dim CAPM As Single
        Dim MktPremium As Single

        MktPremium = cSecurity.getValue("Equity Premium")
        'capm model results
        CAPM = cSecurity.getValue("Risk Free Rate") + cSecurity.getValue("Beta") * MktPremium
        Call setGrid("CAPM Discount Rate", CAPM, grd, calcColor)

        'find implied BETa: beta coefficient that will make the ER identical to the CAPM return
        If MktPremium <> 0 Then
            ' Implied beta solves rf + beta × premium = MCPM rate; for example (0.10 − 0.03) /
            ' 0.05 = 1.4.
            CAPM = (Implied_ER - cSecurity.getValue("Risk Free Rate")) / MktPremium
            Call setGrid("Implied Beta", CAPM, grd, calcColor)
        Else
            Call setGrid("Implied Beta", "N/A", grd, calcColor)
        End If

    End Sub
End Class
