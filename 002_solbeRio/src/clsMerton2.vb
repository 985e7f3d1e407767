''' <summary>
''' Takes equity volatility as given and solves for the asset volatility that reproduces it. It then
''' values equity as a call on assets, as clsMertonModel does.
''' </summary>
Public Class clsMerton2
    Inherits clsDummyModel


    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        Call setGrid("Equity Volatility", cSecurity.getValue("Equity Volatility"), grd, inputColor)
        Call setGrid("Face Value of Debt", cSecurity.getValue("Face Value of Debt"), grd, inputColor)
        Call setGrid("Debt Maturity", cSecurity.getValue("Debt Maturity"), grd, inputColor)
        Call setGrid("Risk Free Interest Rate", cSecurity.getValue("Risk Free Interest Rate"), grd, inputColor)
        Return True
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim E_Price As Single
        Dim T_Years As Single
        Dim d As Single
        Dim E_Exp_Ret As Single
        Dim VOLMKT As Single
        Dim ASSETS As Single
        Dim Fdebt As Single
        Dim iter As Integer
        Dim rf As Single
        Dim PriceMkt As Single
        Dim loVol As Single
        Dim midRange As Single
        Dim hiVol As Single
        Dim assetVol As Single
        Dim loResidual As Single
        Dim hiResidual As Single
        Dim midFunc As Single

        ASSETS = cSecurity.getValue("Total Assets")
        VOLMKT = cSecurity.getValue("Equity Volatility")
        Fdebt = cSecurity.getValue("Face Value of Debt")
        T_Years = cSecurity.getValue("Debt Maturity")

        ' Unlike clsMertonModel, failures here write N/A rather than zero.
        If T_Years <= 0 Or ASSETS <= 0 Then
            Call setGrid("Implied Asset Volatility", "N/A", grd, calcColor)
            Call setGrid("Calculated Value", "N/A", grd, calcColor)
            Call setGrid("Implied Expected Return", "N/A", grd, calcColor)
            Exit Sub
        End If

        rf = cSecurity.getValue("Risk Free Interest Rate")
        PriceMkt = cSecurity.getValue("Market Price")

        'calculate the Implied Expected Return of equity and asset 
        '    value of equity = call option on the assets of the firm
        '    actually, Merton's model is: equity value = call option in the assets of the firm
        '    > implied volatility of equity is given in information. Then, the unknown of call option
        '    model is the value of assets of the firm, the implied volatility of the assets,
        '   and expected return on equity.


        If Fdebt <= 0 Then
            ' With no debt the equity is the whole firm, so asset volatility equals equity
            ' volatility and no search is needed.
            assetVol = VOLMKT
        Else
            'solving asset vol (w/o dividend yield) numerically via bisection method
            loVol = 0.0001
            ' The bracket runs from loVol = 0.0001 up to hiVol = equity volatility. The root of
            ' VOLMKT × PriceMkt / ASSETS − BSOP_delta(s) × s is the asset volatility s sought.
            loResidual = VOLMKT * PriceMkt / ASSETS - solbeRio.BSOP_delta(ASSETS, loVol, 0, rf, Fdebt, T_Years, 0) * loVol

            'check to see if left and right brackets have different signs.  If not we could not calculate the implied volatility
            hiVol = VOLMKT
            hiResidual = VOLMKT * PriceMkt / ASSETS - solbeRio.BSOP_delta(ASSETS, hiVol, 0, rf, Fdebt, T_Years, 0) * hiVol
            ' Same sign at both ends means no root is bracketed, so all three outputs are N/A.
            If loResidual * hiResidual > 0 Then
                Call setGrid("Implied Asset Volatility", "N/A", grd, calcColor)
                Call setGrid("Calculated Value", "N/A", grd, calcColor)
                Call setGrid("Implied Expected Return", "N/A", grd, calcColor)
                Exit Sub
            End If
            ' At most 100 halvings, stopping early once the residual is below 0.0001. If that
            ' never happens, the last midpoint is used anyway.
            For iter = 1 To 100
                midRange = 0.5 * (loVol + hiVol)
                midFunc = VOLMKT * PriceMkt / ASSETS - solbeRio.BSOP_delta(ASSETS, midRange, 0, rf, Fdebt, T_Years, 0) * midRange
                If System.Math.Abs(midFunc) < 0.0001 Then Exit For
                ' Replacing the end whose residual shares the midpoint's sign keeps the root
                ' between the two ends.
                If loResidual * midFunc > 0 Then
                    loVol = midRange
                    loResidual = midFunc
                Else
                    hiVol = midRange
                    hiResidual = midFunc
                End If
            Next
            assetVol = midRange
        End If

        ' Only the display is rounded to five places. The unrounded value prices the equity below.
        Call setGrid("Implied Asset Volatility", FormatNumber(assetVol, 5), grd, calcColor)

        'calculate the value of asa function of assetVol
        E_Price = solbeRio.BSOP(ASSETS, assetVol, 0, rf, Fdebt, T_Years, 0)
        Call setGrid("Calculated Value", E_Price, grd, calcColor)

        'retrieve the market price of the stock and calculate ER if known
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
            d = solbeRio.BSOP_delta(ASSETS, assetVol, 0, rf, Fdebt, T_Years, 0)
            ' On the bisection path, a converged residual brings this back to the input equity
            ' volatility, within 0.0001 × ASSETS / PriceMkt.
            VOLMKT = assetVol * d
            VOLMKT = VOLMKT * ASSETS / PriceMkt
            'record implied volatility of the equity share price in the grid
            Call setGrid("Implied Volatility of Equity", VOLMKT, grd, calcColor)

        Else
            Call setGrid("Implied Volatility of Equity", "N/A", grd, calcColor)
        End If

    End Sub

    ''' <summary>
    ''' Rational approximation of the inverse standard normal CDF. p must lie strictly between 0 and
    ''' 1; otherwise error 5 is raised.
    ''' </summary>
    Private Function InverseCDF(ByVal p As Double) As Double
        Dim x As Double, q As Double, res As Double
        Select Case p
            Case Is <= 0
                Call Err.Raise(5)
            Case Is >= 1
                Call Err.Raise(5)
        End Select
        ' coefficients in rational approximations.
        Dim A(5) As Double
        Dim B(4) As Double
        Dim C(5) As Double
        Dim D(3) As Double

        A(0) = -39.6968302866538#
        A(1) = 220.946098424521#
        A(2) = -275.928510446969#
        A(3) = 138.357751867269#
        A(4) = -30.6647980661472#
        A(5) = 2.50662827745924#

        B(0) = -54.4760987982241#
        B(1) = 161.585836858041#
        B(2) = -155.698979859887#
        B(3) = 66.8013118877197#
        B(4) = -13.2806815528857#

        C(0) = -0.00778489400243029#
        C(1) = -0.322396458041136#
        C(2) = -2.40075827716184#
        C(3) = -2.54973253934373#
        C(4) = 4.37466414146497#
        C(5) = 2.93816398269878#

        D(0) = 0.00778469570904146#
        D(1) = 0.32246712907004#
        D(2) = 2.445134137143#
        D(3) = 3.75440866190742#

        ' Tails use q = sqrt(−2 ln p), and the centre uses a ratio of polynomials in (p − 0.5)².
        ' The cut at 0.02425 is mirrored at 0.97575.
        If (p < 0.02425) Then
            ' Rational approximation for lower region:
            q = Math.Sqrt(-2 * Math.Log(p))
            res = (((((C(0) * q + C(1)) * q + C(2)) * q + C(3)) * _
            q + C(4)) * q + C(5))
            res = res / ((((D(0) * q + D(1)) * q + D(2)) * q + D(3)) * q + 1)

        ElseIf ((0.02425 <= p) AndAlso (p <= 0.97575)) Then
            ' /* Rational approximation for central region:     */
            q = p - 0.5
            x = q * q
            res = ((((A(0) * x + A(1)) * x + A(2)) * x + A(3)) * _
            x + A(4)) * x + A(5)
            res = res * q / (((((B(0) * x + B(1)) * x + B(2)) * x + _
            B(3)) * x + B(4)) * x + 1)

        ElseIf (p < 1) Then
            ' /* Rational approximation for upper region    */
            q = Math.Sqrt(-2 * Math.Log(1 - p))
            ' The upper tail reuses the lower-tail formula on 1 − p with the sign flipped, by the
            ' symmetry of the normal distribution.
            res = -(((((C(0) * q + C(1)) * q + C(2)) * q + C(3)) * _
            q + C(4)) * q + C(5))
            res = res / ((((D(0) * q + D(1)) * q + D(2)) * q + D(3)) * q + 1)

        End If

        Return res

    End Function

End Class
