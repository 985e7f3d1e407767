' Prices an option on a trinomial tree whose step is stretched so the strike falls on a node, and
' derives implied volatility and finite-difference Greeks from that same tree. Inputs sit in
' fields set through the properties. initialize must run after them, because it fixes the step
' length and per-step discount from the maturity and rate held at that moment. Each price() call
' goes through SetTrinomialStk, which rebuilds the stretch factor, probabilities and terminal
' prices from the current volatility. It then rolls values back with an early-exercise check and
' leaves the first two steps' node values in tmpxvec. calculateGreeks reads those saved values,
' and the Brent search drives price() by rewriting myVolatility between calls.
Imports System.Math
Public Class clsOpTrinomial
    Implements modValuation.IOptionAnalytics

    ''' <summary>
    ''' Absolute width at which the Brent search stops narrowing the volatility bracket, checked
    ''' alongside the price tolerance.
    ''' </summary>
    Private Const EPS As Double = 0.00000003

    Private myOptionType As Integer
    Private myOptionStyle As Integer
    Private myStrikePrice As Single
    Private myVolatility As Single
    Private myRiskFree As Single
    Private myMaturity As Single
    Private myDtMaturity As Date
    Private myDivYield As Single
    Private myUnderlyingPrice As Single
    Private myOptionPrice As Single
    ''' <summary>
    ''' +1 for a call and -1 otherwise, so max(cPutMinusOne*(S - K), 0) is the payoff of either
    ''' kind; e.g. S=90, K=100 gives 10 for a put and 0 for a call.
    ''' </summary>
    Private cPutMinusOne As Integer

    Private myDelta As Single
    Private myGamma As Single
    Private myVega As Single
    Private myTheta As Single

    ''' <summary>
    ''' Iteration cap read by the private Brent impVol; both public entry points set it before
    ''' searching.
    ''' </summary>
    Private itmax As Integer

    '#Trinomial
    Dim nSteps As Integer
    ''' <summary>
    ''' Price count at maturity, 2*nSteps + 1; initialize sizes sVec and xVec with two slots beyond
    ''' it.
    ''' </summary>
    Dim Nodes As Integer
    ''' <summary>
    ''' delT and disc are fixed in initialize; eu, the per-step price ratio exp(lam*vol*sqrt(delT)),
    ''' is recomputed by every price() call.
    ''' </summary>
    Dim delT As Single, eu As Single, disc As Single
    ''' <summary>
    ''' Shared with impVolCalculator, whose scans overwrite them, but SetTrinomialStk resets them
    ''' before any pricing uses them.
    ''' </summary>
    Dim pu As Single, pd As Single, pm As Single
    ''' <summary>
    ''' Kept at 1 or above by SetTrinomialStk, so pm = 1 - 1/lam^2 never goes negative.
    ''' </summary>
    Dim lam As Single
    ''' <summary>
    ''' Filled by price() during its last three backward steps: slot 0 is the root, slots 1-3 the
    ''' step-one nodes from lowest to highest price, slots 4-8 the step-two nodes likewise.
    ''' </summary>
    Dim tmpxvec(10) As Single
    ''' <summary>
    ''' Index i at step t holds price S*eu^(t-i), so index 0 is the highest price and index t the
    ''' spot.
    ''' </summary>
    Dim xVec() As Single, sVec() As Single
    '#End Trinomial

    Private myBaseDate As String = Now()
    Public Property baseDate() As Date Implements modValuation.IOptionAnalytics.baseDate
        Get
            Return myBaseDate
        End Get
        Set(ByVal Value As Date)
            myBaseDate = Value
        End Set
    End Property
    Public Property optionType() As Integer Implements modValuation.IOptionAnalytics.optionType

        Get
            Return myOptionType
        End Get

        Set(ByVal Value As Integer)
            myOptionType = Value

            If optionType = cTypeCallOption Then
                cPutMinusOne = 1
            Else
                cPutMinusOne = -1
            End If

        End Set
    End Property

    Public Property optionStyle() As Integer Implements modValuation.IOptionAnalytics.optionStyle
        Get
            Return myOptionStyle
        End Get
        Set(ByVal Value As Integer)
            myOptionStyle = Value
        End Set
    End Property
    Public Property strikePrice() As Single Implements modValuation.IOptionAnalytics.strikePrice
        Get
            Return myStrikePrice
        End Get
        Set(ByVal Value As Single)
            myStrikePrice = Value
        End Set
    End Property
    Public Property volatility() As Single Implements modValuation.IOptionAnalytics.volatility
        Get
            Return myVolatility
        End Get
        Set(ByVal Value As Single)
            myVolatility = Value
        End Set
    End Property
    Public Property riskFree() As Single Implements modValuation.IOptionAnalytics.riskFree
        Get
            Return myRiskFree
        End Get
        Set(ByVal Value As Single)
            myRiskFree = Value
        End Set
    End Property

    Public Property maturity() As Single Implements modValuation.IOptionAnalytics.maturity
        Get
            Return myMaturity
        End Get
        Set(ByVal Value As Single)
            myMaturity = Value
        End Set
    End Property

    Public Property maturityDate() As Date Implements modValuation.IOptionAnalytics.maturityDate
        Get
            Return myDtMaturity
        End Get
        Set(ByVal Value As Date)

            myDtMaturity = Value
            If IsDate(myBaseDate) Then
                ' 365-day year fraction, made positive whichever date is later; e.g. 73 days gives
                ' 0.2. delT and disc are not refreshed here, so initialize has to run afterwards.
                myMaturity = DateDiff(DateInterval.Day, myDtMaturity, myCDate(myBaseDate, serverCultureInfo)) / 365
                myMaturity = Abs(myMaturity)

            End If

        End Set
    End Property

    Public Property divYld() As Single Implements modValuation.IOptionAnalytics.divYld
        Get
            Return myDivYield
        End Get
        Set(ByVal Value As Single)
            myDivYield = Value
        End Set
    End Property
    Public Property underlyingPrice() As Single Implements modValuation.IOptionAnalytics.underlyingPrice
        Get
            Return myUnderlyingPrice
        End Get
        Set(ByVal Value As Single)
            myUnderlyingPrice = Value
        End Set
    End Property
    Public Property optionPrice() As Single Implements modValuation.IOptionAnalytics.optionPrice
        Get
            Return myOptionPrice
        End Get
        Set(ByVal Value As Single)
            myOptionPrice = Value
        End Set
    End Property

    ''' <summary>
    ''' Magnitude of a with the sign of b, b = 0 counting as positive; e.g. SIGN(3, -2) is -3.
    ''' </summary>
    Private Function SIGN(ByVal a, ByVal b)

        If b >= 0 Then
            SIGN = Math.Abs(a)
        Else
            SIGN = -Math.Abs(a)
        End If


    End Function
    Public Function impVolCalculator(ByVal nIterations As Integer, ByVal tolerance As Single) As Single Implements modValuation.IOptionAnalytics.impVolCalculator

        '***********************************************************
        ' test
        Dim i As Integer
        Dim x As Single
        Dim pu0 As Single


        x = 0
        pu0 = -1
        i = 0
        ' Raises x by 0.00001 until pu*pd lies in [0, 1], using lam and delT from initialize or
        ' the last price(); after 1000 steps it stops at 0.01 regardless.
        While (i < 1000 And (pu0 < 0 Or pu0 > 1))
            x = x + 0.00001
            pu = 0.5 / (lam * lam) + (myRiskFree - myDivYield - x * x / 2) * Math.Sqrt(delT) / (2 * lam * x)
            pd = 0.5 / (lam * lam) - (myRiskFree - myDivYield - x * x / 2) * Math.Sqrt(delT) / (2 * lam * x)

            pm = 1 - pu - pd

            i = i + 1
            pu0 = pu * pd
        End While

        ' test
        '***********************************************************

        Dim lambda As Single
        pu0 = -1
        i = 0
        lambda = myVolatility * 10

        ' Same test walking down from ten times the current volatility by 0.0001, so lambda never
        ' ends below 10*vol - 0.1.
        While (i < 1000 And (pu0 < 0 Or pu0 > 1))
            lambda = lambda - 0.0001
            pu = 0.5 / (lam * lam) + (myRiskFree - myDivYield - lambda * lambda / 2) * Math.Sqrt(delT) / (2 * lam * lambda)
            pd = 0.5 / (lam * lam) - (myRiskFree - myDivYield - lambda * lambda / 2) * Math.Sqrt(delT) / (2 * lam * lambda)


            pm = 1 - pu - pd

            i = i + 1
            pu0 = pu * pd
        End While

        itmax = nIterations
        ' A result of -999 means the residual had one sign at both ends; that value is stored as
        ' the volatility as well.
        myVolatility = impVol(x, lambda, tolerance)


        impVolCalculator = myVolatility

    End Function

    Public Function impVol(ByVal nIterations As Integer, ByVal tolerance As Single) As Single

        ' Implied volatility calculator. We use Brent's method 
        ' because there ain't a locating method readily available 
        ' in this context. 
        ' Not perfect but better than the canned Excel solver, which
        ' gets lost with probability 1. 

        itmax = nIterations
        ' Fixed bracket 0.000001 to 1; three arguments select the private Brent overload.
        myVolatility = impVol(0.000001, 1, tolerance)

        impVol = myVolatility

    End Function

    ''' <summary>
    ''' Delta, gamma and theta must be read before the bumped price() below, which refills tmpxvec
    ''' and leaves the bumped run's values there.
    ''' </summary>
    Private Sub calculateGreeks() Implements modValuation.IOptionAnalytics.calculateGreeks

        Dim y1 As Single, tmpy As Single
        Dim tmpsig As Single

        Dim dS As Single


        tmpsig = myVolatility
        tmpy = price()

        ' Central difference across the step-one nodes at S*eu and S/eu.
        dS = (tmpxvec(3) - tmpxvec(1)) / (myUnderlyingPrice * eu - myUnderlyingPrice / eu)
        myDelta = dS

        ' Two one-sided slopes over the step-two nodes at S*eu^2, S and S/eu^2; their difference
        ' is divided by half the span between the outer prices.
        myGamma = (tmpxvec(8) - tmpxvec(6)) / (myUnderlyingPrice * eu * eu - myUnderlyingPrice)
        myGamma = myGamma - (tmpxvec(6) - tmpxvec(4)) / (myUnderlyingPrice * (1 - 1 / (eu * eu)))
        myGamma = myGamma / (0.5 * myUnderlyingPrice * (eu * eu - 1 / (eu * eu)))

        ' Middle step-one node minus the root, both at price S, per delT; since delT is in years,
        ' this is a change per year.
        myTheta = (tmpxvec(2) - tmpxvec(0)) / delT

        ' Bump of 0.01%: vol 0.20 is repriced at 0.20002 and the change divided by 0.00002, giving
        ' the change per unit of volatility.
        myVolatility = myVolatility * 1.0001
        y1 = price()
        myVolatility = tmpsig

        myVega = (y1 - tmpy) / (myVolatility * 0.0001)
        y1 = tmpy

    End Sub

    Public Function price() As Single Implements modValuation.IOptionAnalytics.price


        Dim s0 As Single
        Dim i, j, k As Integer

        SetTrinomialStk()

        For i = 0 To Nodes - 1
            s0 = cPutMinusOne * (sVec(i) - myStrikePrice)
            If s0 > 0 Then
                xVec(i) = cPutMinusOne * (sVec(i) - myStrikePrice)
            Else
                xVec(i) = 0
            End If
        Next i
        ' Each pass turns step j's values into step j-1's in place: node i reads i, i+1 and i+2,
        ' which are unchanged while i rises. The intrinsic check at every node prices exercise at
        ' any step.
        For j = nSteps To 4 Step -1

            For i = 0 To 2 * j - 2
                xVec(i) = (pu * xVec(i) + pm * xVec(i + 1) + pd * xVec(i + 2)) * disc
                sVec(i) = sVec(i) / eu
                s0 = cPutMinusOne * (sVec(i) - myStrikePrice)
                If s0 > xVec(i) Then xVec(i) = s0
            Next i
        Next j

        ' The tail always does three steps while recording into tmpxvec from slot 8 down, so it
        ' matches the tree only when nSteps is at least 3.
        k = 8

        For j = 3 To 1 Step -1
            For i = 0 To 2 * j - 2
                xVec(i) = (pu * xVec(i) + pm * xVec(i + 1) + pd * xVec(i + 2)) * disc
                sVec(i) = sVec(i) / eu

                s0 = cPutMinusOne * (sVec(i) - myStrikePrice)
                If s0 > xVec(i) Then xVec(i) = s0


                tmpxvec(k) = xVec(i)
                k = k - 1
            Next i
        Next j


        price = xVec(0)


    End Function
    Private Sub SetTrinomialStk()

        Dim X As Single
        Dim j As Integer

        ' |ln(K/S)| in units of the unstretched step vol*sqrt(T/n); e.g. S=100, K=110, vol=0.2,
        ' T=1, n=100 gives X = 0.0953/0.02 = 4.77, j = 4, lam ≈ 1.19, and four stretched steps
        ' span ln 1.1 exactly.
        X = Log(myStrikePrice / myUnderlyingPrice)

        If X < 0 Then
            X = Log(myUnderlyingPrice / myStrikePrice)
        End If

        X = X / (myVolatility * Sqrt(myMaturity / nSteps))


        ' With zero volatility or maturity X is infinite or NaN and the Integer conversion throws;
        ' that case is taken as j = 0.
        Try
            j = Fix(X)
        Catch ex As Exception
            j = 0
        End Try

        ' j = 0 means the strike lies within one unstretched step of spot, so a fixed factor above
        ' 1 is used; for j >= 1, X/j falls in [1, 2).
        If j = 0 Then
            lam = 1.0258659
        Else
            lam = X / j
        End If

        eu = Exp(lam * myVolatility * Sqrt(delT))
        pu = 0.5 / (lam * lam) + (myRiskFree - myDivYield - myVolatility * myVolatility / 2) * Sqrt(delT) / (2 * lam * myVolatility)
        pd = 0.5 / (lam * lam) - (myRiskFree - myDivYield - myVolatility * myVolatility / 2) * Sqrt(delT) / (2 * lam * myVolatility)
        pm = 1 - pu - pd

        'Upper node
        sVec(0) = myUnderlyingPrice * (eu ^ nSteps)

        For j = 1 To Nodes - 1
            sVec(j) = sVec(j - 1) / eu
        Next j

    End Sub


    ''' <summary>
    ''' Brent search on price() - optionPrice, setting myVolatility before each price() call. b is
    ''' the best estimate, a the opposite bracket end, c the previous b and d the one before; mfl
    ''' marks that the last step was bisection. Each trial rebuilds the whole tree.
    ''' </summary>
    Private Function impVol(ByVal x1 As Single, ByVal x2 As Single, ByVal tol As Single) As Single

        Dim a, b, c, d, e As Single
        Dim fa, fb, fc, fs, s As Single
       

        Dim i As Integer
        Dim mfl As Boolean
        Dim p, q, r As Single

        ' Initializa Brent's method
        ' price() is the option price function, dependent on volatility

        a = x1
        b = x2
        myVolatility = a
        fa = price() - myOptionPrice
        myVolatility = b
        fb = price() - myOptionPrice

        ' This is if we get lost... 
        If fa > 0 And fb > 0 Or fa < 0 And fb < 0 Then
            impVol = -999
            Exit Function
        End If

        ' Swap so b is the end with the smaller residual.
        If Math.Abs(fa) < Math.Abs(fb) Then
            p = a
            a = b
            b = p
            p = fa
            fa = fb
            fb = p
        End If

        ' Begin Brent loop
        c = a
        fc = fa
        mfl = True
        For i = 1 To itmax


            ' Convergence test

            If Math.Abs(fb) < tol Or Math.Abs(a - b) < EPS Then
                impVol = b
                Exit Function
            End If

            ' Inverse quadratic needs three distinct residuals; otherwise the secant through a and
            ' b is used.
            If (fa <> fc) And (fb <> fc) Then

                ' Do quadratic inverse interpolation

                s = a * fb * fc / ((fa - fb) * (fa - fc))
                s = s + b * fa * fc / ((fb - fa) * (fb - fc))
                s = s + c * fa * fb / ((fc - fa) * (fc - fb))

            Else

                ' Do secant method 
                s = b - fb * (b - a) / (fb - fa)

            End If

            ' If s is truly awfull, do the bisection method instead

            If (s < ((3 * a + b) / 4)) Or (s > b) Then

                s = (a + b) / 2
                mfl = True

            Else

                ' s is not so bad after all. Might be better than what we can do with
                ' the bisection method. 

                If mfl And Math.Abs(s - b) > (Math.Abs(b - c) / 2) Then

                    ' uh-oh, things aren't moving fast enough. Lets take the bisection


                    s = (a + b) / 2
                    mfl = True

                ElseIf (Not (mfl)) And (Math.Abs(s - b) > (Math.Abs(c - d) / 2)) Then

                    ' Same comment as above, taking the bisection path 

                    s = (a + b) / 2
                    mfl = True

                Else

                    ' s is good, lets use it. 

                    mfl = False

                End If
            End If

            myVolatility = s
            fs = price() - myOptionPrice

      
            ' at this point s is redefined
            d = c
            c = b

            ' Keeps the sign change: s replaces b when its residual opposes a's, otherwise it
            ' replaces a.
            If fa * fs < 0 Then

                b = s
                fb = fs

            Else

                a = s
                fa = fs

            End If


            If Math.Abs(fa) < Math.Abs(fb) Then
                p = a
                a = b
                b = p
                p = fa
                fa = fb
                fb = p
            End If

        Next i

        ' At this point, we have not converged
        impVol = b

    End Function

    Public Sub initialize(ByVal n As Integer) Implements modValuation.IOptionAnalytics.initialize

        ' Call after maturity and riskFree are set, and again when they or n change; e.g. T=0.5,
        ' n=50 gives delT = 0.01.
        nSteps = n
        Nodes = n * 2 + 1
        ReDim sVec(Nodes + 1)
        ReDim xVec(Nodes + 1)
        delT = myMaturity / n

        disc = Exp(-myRiskFree * delT)

        ' initialize lam
        lam = 1.025866
    End Sub

    ''' <summary>
    ''' Returns b when the two are equal.
    ''' </summary>
    Private Function Min(ByVal a, ByVal b)

        If a < b Then
            Min = a
        Else
            Min = b
        End If


    End Function


    ''' <summary>
    ''' These return values cached by the last calculateGreeks, 0 before any call.
    ''' </summary>
    Public Function delta() As Single Implements modValuation.IOptionAnalytics.delta
        delta = myDelta
    End Function

    Public Function gamma() As Single Implements modValuation.IOptionAnalytics.gamma
        gamma = myGamma
    End Function

    Public Function theta() As Single Implements modValuation.IOptionAnalytics.theta
        theta = myTheta
    End Function
    Public Function vega() As Single Implements modValuation.IOptionAnalytics.vega
        vega = myVega
    End Function


End Class
