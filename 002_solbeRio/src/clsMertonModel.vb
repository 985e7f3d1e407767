'=================================================================================================
' value of equity = call option on the assets of the firm
'
'VSTOCK = BSOP_CALL(ASSETS,VASSETS,0%,rf,FaceValue,years,0)
'
'note: no dividend payments made by stock until more debt payments are paid off.
'=================================================================================================
Public Class clsMertonModel
    Inherits clsDummyModel

    ''' <summary>
    ''' Equity is valued as a call on total assets, struck at the face value of debt and expiring at
    ''' debt maturity, with zero dividend yield.
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim E_Price As Single
        Dim T_Years As Single
        Dim d As Single
        Dim E_Exp_Ret As Single
        Dim VOLMKT As Single
        Dim ASSETS As Single
        Dim Fdebt As Single
        Dim rf As Single
        Dim Volatil As Single
        Dim PriceMkt As Single

        ASSETS = cSecurity.getValue("Total Assets")
        Volatil = cSecurity.getValue("Asset Volatility")
        Fdebt = cSecurity.getValue("Face Value of Debt")
        T_Years = cSecurity.getValue("Debt Maturity")

        ' Non-positive assets or maturity write zeros and stop. Maturity is also a divisor in the
        ' expected-return formula below.
        If ASSETS <= 0 Or T_Years <= 0 Then
            Call setGrid("Calculated Value", 0, grd, calcColor)
            Call setGrid("Implied Expected Return", 0, grd, calcColor)
            Call setGrid("Implied Volatility of Equity", 0, grd, calcColor)
            Exit Sub
        End If

        rf = cSecurity.getValue("Risk Free Interest Rate")

        'calculate value of equity = call option on the assets of the firm
        E_Price = solbeRio.BSOP(ASSETS, Volatil, 0, rf, Fdebt, T_Years, 0)

        'record value of equity share in grid
        Call setGrid("Calculated Value", E_Price, grd, calcColor)

        'retrieve the market price of the stock and calculate ER if known
        PriceMkt = cSecurity.getValue("Market Price")

        ' The log of value over price needs a positive price. For example, value 110, price 100, T
        ' 2 and rf 0.03 give ln(1.1)/2 + 0.03 ≈ 0.078.
        If PriceMkt > 0 Then
            'calculate the implied Expected Return of Stock
            E_Exp_Ret = (1 / T_Years) * Math.Log(E_Price / PriceMkt) + rf
            'record in grid
            Call setGrid("Implied Expected Return", E_Exp_Ret, grd, calcColor)
        Else
            'or record zero
            Call setGrid("Implied Expected Return", 0, grd, calcColor)
        End If

        'calculate the implied volatility of the equity shares (using BSOP_delta)
        'first, determine if the market price exists that must be > 0 for calculation
        If PriceMkt > 0 Then
            d = solbeRio.BSOP_delta(ASSETS, Volatil, 0, rf, Fdebt, T_Years, 0)
            ' Equity volatility is asset volatility times the BSOP_delta result times assets over
            ' price; for example 0.2 × 0.8 × 500 / 200 = 0.4.
            VOLMKT = Volatil * d * ASSETS / PriceMkt
            'record implied volatility of the equity share price in the grid
            Call setGrid("Implied Volatility of Equity", VOLMKT, grd, calcColor)

        Else
            Call setGrid("Implied Volatility of Equity", 0, grd, calcColor)
        End If

    End Sub

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        Call setGrid("Asset Volatility", cSecurity.getValue("Asset Volatility"), grd, inputColor)
        Call setGrid("Face Value of Debt", cSecurity.getValue("Face Value of Debt"), grd, inputColor)
        Call setGrid("Debt Maturity", cSecurity.getValue("Debt Maturity"), grd, inputColor)
        Call setGrid("Risk Free Interest Rate", cSecurity.getValue("Risk Free Interest Rate"), grd, inputColor)
        Return True
    End Function
End Class
