' Prices options with Black-Scholes formulas that include a continuous dividend yield, and derives
' Greeks and implied volatility from the same inputs. Inputs live in private fields set through
' the properties, and price and each Greek read those fields directly on every call, so results
' always reflect the current state. optionType must be set before pricing, because its setter
' fills cPutMinusOne, which price and delta use to turn call terms into put terms. Both
' implied-volatility solvers overwrite myVolatility while they iterate on price, then put the
' caller's volatility back before returning. valueAt swaps maturity and underlying price in the
' same temporary way.
Imports System.ServiceModel
Imports Microsoft.Office.Interop
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms

Public Class clsBSOP
    Implements modValuation.IOptionAnalytics


    ''' <summary>
    ''' Holds the raw type code; theta and rho compare it with the call code, and payoff compares it
    ''' with the put code.
    ''' </summary>
    Private myOptionType As Int32
    Private myOptionStyle As Int32
    Private myStrikePrice As Single
    Private myVolatility As Single
    Private myRiskFree As Single
    ''' <summary>
    ''' Time to maturity in years. It can be set directly or derived by the maturityDate setter, and
    ''' it appears under a square root and a divisor, so it must be positive.
    ''' </summary>
    Private myMaturity As Single
    Private myDtMaturity As Date
    Private myDivYield As Single
    ''' <summary>
    ''' Spot price of the underlying; the log terms need it, and the strike, to be positive.
    ''' </summary>
    Private myUnderlyingPrice As Single
    ''' <summary>
    ''' Observed market premium; only the implied-volatility solvers read it, as their target.
    ''' </summary>
    Private myOptionPrice As Single

    'Temporal assignments to simplify handling of puts vs calls
    Private cPutMinusOne As Int32

    Public Property baseDate() As Date Implements modValuation.IOptionAnalytics.baseDate
        Get
            Return myBaseDate
        End Get
        Set(ByVal value As Date)
            myBaseDate = value
        End Set
    End Property
    ''' <summary>
    ''' Internal codes returned by typeCall, typePut, styleEuropean and styleAmerican.
    ''' </summary>
    Private cTypeCallOption As Int32 = 1
    Private cTypePutOption As Int32 = -1
    Private cEuropeanOption As Int32 = 1
    Private cAmericanOption As Int32 = 2

    Private cStrEuropeanOption As String = "European"
    Private cStrAmericanOption As String = "American"
    Private cStrPutOption As String = "Put"
    Private cStrCallOption As String = "Call"
    Private cStrVIXPutOption As String = "vixput"
    Private cStrVIXCallOption As String = "vixcall"

    Private cOpCalcBSOP As Int32 = 1
    Private cOpCalcTrino As Int32 = 2
    Private myBaseDate As String

    <System.ComponentModel.Description("Returns the internal code for a put option")> _
Public ReadOnly Property typePut() As Int32
        Get
            Return cTypePutOption
        End Get
    End Property

    <System.ComponentModel.Description("Returns the internal code for a call option")> _
Public ReadOnly Property typeCall() As Int32
        Get
            Return cTypeCallOption
        End Get
    End Property

    <System.ComponentModel.Description("Returns the internal code for an American option")> _
    Public ReadOnly Property styleAmerican() As Int32
        Get
            Return cAmericanOption
        End Get
    End Property

    <System.ComponentModel.Description("Returns the internal code for aa European option")> _
    Public ReadOnly Property styleEuropean() As Int32
        Get
            Return cEuropeanOption
        End Get
    End Property

    <System.ComponentModel.Description("Gets/Sets Option Type: Put or Call")> _
    Public Property optionType() As Int32 Implements modValuation.IOptionAnalytics.optionType
        Get
            Return myOptionType
        End Get

        Set(ByVal value As Int32)
            myOptionType = value

            ' Any value other than the call code, including 0 or a style code, is treated as a put
            ' here.
            If optionType = cTypeCallOption Then
                cPutMinusOne = 0 ' Is a call
            Else
                cPutMinusOne = 1 ' Is a put
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Gets/Sets Option Style: American or European")> _
    Public Property optionStyle() As Int32 Implements modValuation.IOptionAnalytics.optionStyle
        Get
            Return myOptionStyle
        End Get
        Set(ByVal value As Int32)
            myOptionStyle = value
        End Set
    End Property

    Public Property strikePrice() As Single Implements modValuation.IOptionAnalytics.strikePrice
        Get
            Return myStrikePrice
        End Get
        Set(ByVal value As Single)
            myStrikePrice = value
        End Set
    End Property

    Public Property volatility() As Single Implements modValuation.IOptionAnalytics.volatility
        Get
            Return myVolatility
        End Get
        Set(ByVal value As Single)
            myVolatility = value
        End Set
    End Property

    Public Property riskFree() As Single Implements modValuation.IOptionAnalytics.riskFree
        Get
            Return myRiskFree
        End Get
        Set(ByVal value As Single)
            myRiskFree = value
        End Set
    End Property

    Public Property maturity() As Single Implements modValuation.IOptionAnalytics.maturity
        Get
            Return myMaturity
        End Get
        Set(ByVal value As Single)
            myMaturity = value
        End Set
    End Property

    Public Property maturityDate() As Date Implements modValuation.IOptionAnalytics.maturityDate
        Get
            Return myDtMaturity
        End Get
        Set(ByVal value As Date)
            myDtMaturity = value

            If IsDate(Now) Then
                ' Maturity in years is the absolute day count between the maturity date and today
                ' divided by 365. Example: 73 days gives 0.2, and so does a date 73 days in the
                ' past.
                myMaturity = DateDiff(DateInterval.Day, myDtMaturity, myCDate(Now.ToShortDateString, serverCultureInfo)) / 365
                myMaturity = Math.Abs(myMaturity)
            End If
        End Set
    End Property

    Public Property divYld() As Single Implements modValuation.IOptionAnalytics.divYld
        Get
            Return myDivYield
        End Get
        Set(ByVal value As Single)
            myDivYield = value
        End Set
    End Property

    Public Property underlyingPrice() As Single Implements modValuation.IOptionAnalytics.underlyingPrice
        Get
            Return myUnderlyingPrice
        End Get
        Set(ByVal value As Single)
            myUnderlyingPrice = value
        End Set
    End Property

    Public Property optionPrice() As Single Implements modValuation.IOptionAnalytics.optionPrice
        Get
            Return myOptionPrice
        End Get
        Set(ByVal value As Single)
            myOptionPrice = value
        End Set
    End Property

    ''' <summary>
    ''' Calculates cumulative normal distributions using Abramowitz and Stegun approximation
    ''' </summary>
    ''' <param name="x"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function cumNorm(ByVal x As Single) As Single
        Dim xInput As Single
        Dim sgn As Int32
        Dim xNPrimeofX As Double
        Dim t As Double
        Dim y As Double
        Dim ret As Single

        ' Uses the normal curve's symmetry: the tail for |x| is computed once, and negative inputs
        ' are mirrored as 1 - y.
        If x < 0 Then
            sgn = -1
            x = -x
        Else
            sgn = 1
        End If

        xInput = x
        xNPrimeofX = Math.Exp(-xInput * xInput / 2) / Math.Sqrt(Math.PI * 2.0)
        t = 1.0 / (1 + 0.2316419 * x)
        ' Polynomial tail approximation in t. At x = 0, t = 1, the density is 0.39894 and the
        ' coefficients sum to 1.25331, so y = 1 - 0.5 = 0.5.
        y = 1.0 - xNPrimeofX * (0.31938153 * t + -0.356563782 * t ^ 2 + 1.781477937 * t ^ 3 + -1.821255978 * t ^ 4 + 1.330274429 * t ^ 5)

        If sgn = 1 Then ret = y Else ret = 1.0 - y

        Return ret
    End Function


    ''' <summary>
    ''' to be deactivated
    ''' </summary>
    ''' <param name="nrv"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function cumNormOld(ByVal nrv As Single) As Single
        Dim expArg As Single
        Dim AA As Single
        Dim pDensity As Single
        Dim pProb As Single

        ' Same polynomial in nested (Horner) form with rounded coefficients, built on the constant
        ' 0.3989423 for 1/sqrt(2*pi) and on Single arithmetic.
        AA = System.Math.Abs(nrv)
        expArg = 1 / (1 + (0.2316419 * AA))
        pDensity = 0.3989423 * (Math.Exp(-nrv * nrv / 2))

        pProb = ((((((1.330274 * expArg) - 1.821256) * _
                        expArg) + 1.781478) * expArg) - 0.356538) * _
                        expArg + 0.319385

        pProb = 1 - pDensity * expArg * pProb
        If (nrv < 0.0) Then pProb = (1 - pProb)

        Return pProb
    End Function

    ''' <summary>
    ''' Calculates option premium through BSOP formula
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function price() As Single Implements modValuation.IOptionAnalytics.price
        Dim numD1 As Single
        Dim numD2 As Single
        Dim numerPayoff As Single
        Dim numPremium As Single

        'dividends pay payout ratio from share price
        numerPayoff = myUnderlyingPrice * Math.Exp(-myDivYield * myMaturity)

        ' d1 = (ln(S*e^(-qT)/K) + (r + sigma^2/2)*T) / (sigma*sqrt(T)). Zero volatility or
        ' maturity divides by zero.
        numD1 = Math.Log(numerPayoff / myStrikePrice) + (myRiskFree + myVolatility * myVolatility / 2) * myMaturity
        numD1 = numD1 / (myVolatility * Math.Sqrt(myMaturity))
        numD2 = numD1 - myVolatility * Math.Sqrt(myMaturity)

        ' For a call this is F*N(d1) - K*e^(-rT)*N(d2). For a put, subtracting 1 from each N gives
        ' K*e^(-rT)*N(-d2) - F*N(-d1). Example: S = K = 100, r = q = 0, sigma = 0.2, T = 1 gives
        ' d1 = 0.1, d2 = -0.1 and a call of about 7.97.
        numPremium = numerPayoff * (cumNorm(numD1) - cPutMinusOne) _
                   - myStrikePrice * Math.Exp(-myRiskFree * myMaturity) * (cumNorm(numD2) - cPutMinusOne)

        ' Floors the result at zero, so approximation error can never yield a negative premium.
        If numPremium < 0 Then numPremium = 0

        Return numPremium
    End Function


    Public Function delta() As Single Implements modValuation.IOptionAnalytics.delta
        Dim myArg As Single
        Dim numerPayoff As Single

        numerPayoff = myUnderlyingPrice * Math.Exp(-myDivYield * myMaturity)
        ' Rearranges d1 as (ln(F/K) + r*T)/(sigma*sqrt(T)) + sigma*sqrt(T)/2. It equals the d1 in
        ' price.
        myArg = (Math.Log(numerPayoff / myStrikePrice) + myRiskFree * myMaturity) / (myVolatility * Math.Sqrt(myMaturity)) _
              + 0.5 * myVolatility * Math.Sqrt(myMaturity)

        ' Gives e^(-qT)*N(d1) for a call, and e^(-qT)*(N(d1) - 1), which is negative, for a put.
        Return Math.Exp(-myDivYield * myMaturity) * (cumNorm(myArg) - cPutMinusOne)
    End Function

    ''' <summary>
    ''' Calculates the gamma of an option through BSOP formula
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function gamma() As Single Implements modValuation.IOptionAnalytics.gamma
        Dim myArg As Single
        Dim marginalPayoff As Single

        ' Builds d1 from ln(S/K) with the yield moved into the drift (r - q). This is
        ' algebraically the same d1 as in price.
        myArg = Math.Log(myUnderlyingPrice / myStrikePrice)
        myArg = myArg + (myRiskFree - myDivYield + myVolatility * myVolatility / 2) * myMaturity
        myArg = myArg / (myVolatility * Math.Sqrt(myMaturity))

        marginalPayoff = (1.0 / Math.Sqrt(2 * Math.PI)) * (Math.Exp(-0.5 * myArg * myArg))

        ' Gamma is the same for calls and puts: the density at d1, times e^(-qT), divided by
        ' S*sigma*sqrt(T).
        Return marginalPayoff * Math.Exp(-myDivYield * myMaturity) / (myUnderlyingPrice * myVolatility * Math.Sqrt(myMaturity))
    End Function

    Public Function vega() As Single Implements modValuation.IOptionAnalytics.vega
        Dim myArg As Single
        Dim marginalPayoff As Single

        myArg = Math.Log(myUnderlyingPrice / myStrikePrice)
        myArg = myArg + (myRiskFree - myDivYield + myVolatility * myVolatility / 2) * myMaturity
        myArg = (myArg / (myVolatility * Math.Sqrt(myMaturity)))

        marginalPayoff = (1.0 / Math.Sqrt(2 * Math.PI)) * (Math.Exp(-0.5 * myArg * myArg))
        ' Vega is per unit of volatility (1.0 = 100%), not per percentage point. It is the same
        ' for calls and puts, and the Newton solver divides by it.
        vega = marginalPayoff * Math.Exp(-myDivYield * myMaturity) * myUnderlyingPrice * Math.Sqrt(myMaturity)

        Return vega
    End Function

    Public Function theta() As Single Implements modValuation.IOptionAnalytics.theta
        Dim d2 As Single
        Dim t1 As Single
        Dim t2 As Single
        Dim t3 As Single

        Dim myArg As Single
        Dim myValue As Single
        Dim marginalPayoff As Single

        myArg = Math.Log(myUnderlyingPrice / myStrikePrice) + (myRiskFree - myDivYield + myVolatility * myVolatility / 2) * myMaturity
        myArg = (myArg / (myVolatility * Math.Sqrt(myMaturity)))

        marginalPayoff = (1.0 / Math.Sqrt(2 * Math.PI)) * (Math.Exp(-0.5 * myArg * myArg))
        d2 = myArg - myVolatility * Math.Sqrt(myMaturity)

        ' t1 is the time-decay term shared by both option types; t2 is the interest term on the
        ' strike and t3 the dividend term on the spot.
        t1 = myUnderlyingPrice * marginalPayoff * myVolatility * Math.Exp(-myDivYield * myMaturity) / (2 * Math.Sqrt(myMaturity))

        If myOptionType = cTypeCallOption Then
            t2 = myRiskFree * myStrikePrice * Math.Exp(-myRiskFree * myMaturity) * cumNorm(d2)
            t3 = myDivYield * myUnderlyingPrice * cumNorm(myArg) * Math.Exp(-myDivYield * myMaturity)
            myValue = -t1 + t3 - t2
        Else
            t2 = myRiskFree * myStrikePrice * Math.Exp(-myRiskFree * myMaturity) * cumNorm(-d2)
            t3 = myDivYield * myUnderlyingPrice * cumNorm(-myArg) * Math.Exp(-myDivYield * myMaturity)
            ' The put flips the signs of the interest and dividend terms and uses N(-d2) and
            ' N(-d1). The result is the change in value per year of calendar time.
            myValue = -t1 - t3 + t2
        End If

        Return myValue
    End Function

    ''' <summary>
    ''' Calculates Rho
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BSOPrho() As Single
        Dim d2 As Single
        Dim numerPayoff As Single
        Dim myArg As Single
        Dim myValue As Single

        'dividend payment from share price
        numerPayoff = myUnderlyingPrice * Math.Exp(-myDivYield * myMaturity)

        ' Recomputes d1 exactly as price does, then d2 from it.
        myArg = Math.Log(numerPayoff / myStrikePrice)
        myArg = myArg + (myRiskFree + myVolatility * myVolatility / 2) * myMaturity
        myArg = myArg / (myVolatility * Math.Sqrt(myMaturity))
        d2 = myArg - myVolatility * Math.Sqrt(myMaturity)

        ' Any type code other than the call code takes the put branch, whose rho is negative.
        If myOptionType = cTypeCallOption Then
            myValue = cumNorm(d2)
        Else
            myValue = -cumNorm(-d2)
        End If

        ' Scales by K*T*e^(-rT), giving sensitivity per unit of rate (1.0 = 100%).
        Return myStrikePrice * myMaturity * Math.Exp(-myRiskFree * myMaturity) * myValue
    End Function

    ''' <summary>
    ''' Consider that myOptionType has to aldwys be set before calling
    ''' </summary>
    ''' <param name="nIterations"></param>
    ''' <param name="tolerance"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function impVolBSOPNewton(ByVal nIterations As Int32, ByVal tolerance As Single) As Single
        Dim myVega As Single
        Dim myPriceAtThisVol As Single
        Dim initialVol As Single
        Dim iIterations As Int32
        Dim minPossible As Single

        ' Rejects a premium below the discounted forward intrinsic value, K*e^(-rT) - S*e^(-qT)
        ' for a put, because no volatility can produce it. The function then returns -1.
        If myOptionType = cTypePutOption Then
            minPossible = myStrikePrice - myUnderlyingPrice * Math.Exp((myRiskFree - myDivYield) * myMaturity)
            minPossible = minPossible / Math.Exp(myRiskFree * myMaturity)
            If myOptionPrice < minPossible Then
                Return -1
            End If
        Else ' Is  call option
            minPossible = myUnderlyingPrice * Math.Exp((myRiskFree - myDivYield) * myMaturity) - myStrikePrice
            minPossible = minPossible / Math.Exp(myRiskFree * myMaturity)
            If myOptionPrice < minPossible Then
                Return -1
            End If
        End If

        ' The current myVolatility is the Newton starting guess, so callers seed it beforehand. It
        ' is restored on every exit after the bound check.
        initialVol = myVolatility

        For iIterations = 1 To nIterations
            myPriceAtThisVol = price()

            'if price is within standard tolerance
            If Math.Abs(myPriceAtThisVol - myOptionPrice) < tolerance Then
                Exit For
            End If

            'Evaluate vega 
            myVega = vega()

            'Adjust vol proposal to align with Newton Rapson formulae
            If Math.Abs(myVega) > 0.00001 Then
                ' Newton step: sigma_new = sigma - (model price - market price) / vega. If
                ' nIterations runs out before tolerance is met, the last step's volatility is
                ' still returned.
                myVolatility = myVolatility - (myPriceAtThisVol - myOptionPrice) / myVega
            Else
                ' A vega near zero, deep in or out of the money or at very short maturity, would
                ' make the step blow up. The solver restores the seed and returns -999.
                myVolatility = initialVol
                Return -999
            End If
        Next

        minPossible = myVolatility
        myVolatility = initialVol

        Return minPossible
    End Function

    Public Function impVolCalculator(ByVal nIterations As Int32, ByVal tolerance As Single) As Single Implements modValuation.IOptionAnalytics.impVolCalculator
        Return impVol(nIterations, tolerance)
    End Function

    ''' <summary>
    ''' Bisection solver, used through impVolCalculator. It brackets the root between a near-zero
    ''' volatility and an upper bound, then halves the interval. myVolatility is restored to its
    ''' entry value on every return path.
    ''' </summary>
    Public Function impVol(ByVal nIterations As Int32, ByVal tolerance As Single) As Single
        Dim i As Int32
        Dim myDiff As Single
        Dim oldVol As Single = myVolatility
        Dim newVolUp As Single
        Dim newVolDown As Single = 0.00000001
        Dim diffDown As Single
        Dim diffUp As Single
        Dim newVol As Single

        myVolatility = newVolDown
        ' At almost zero volatility the model gives close to its lowest price. A premium below
        ' that has no solution, so the function returns -999.
        diffDown = price() - myOptionPrice

        If diffDown > 0 Then
            myVolatility = oldVol
            Return -999
        End If

        newVolUp = 1
        myVolatility = newVolUp
        diffUp = price() - myOptionPrice
        ' Widens the upper bound from 1 to 3 to 5 (100%, 300%, 500%) until model minus market
        ' changes sign. If 500% still lies below the market premium, it returns -999.
        If diffUp * diffDown > 0 Then
            newVolUp = 3
            myVolatility = newVolUp
            diffUp = price() - myOptionPrice
            If diffUp * diffDown > 0 Then
                newVolUp = 5
                myVolatility = newVolUp
                diffUp = price() - myOptionPrice
                If diffUp * diffDown > 0 Then
                    myVolatility = oldVol
                    Return -999
                End If
            End If
        End If

        For i = 1 To nIterations
            ' Each pass halves the bracket. With bounds 0 and 1, after 10 passes the width is
            ' about 0.001.
            newVol = 0.5 * (newVolDown + newVolUp)
            myVolatility = newVol
            myDiff = price() - myOptionPrice

            If Math.Abs(myDiff) < tolerance Then
                myVolatility = oldVol
                Return newVol
            End If

            ' Keeps whichever end has the same sign as the lower bound's difference, so the root
            ' always stays between newVolDown and newVolUp.
            If diffDown * myDiff > 0 Then
                newVolDown = newVol
                diffDown = myDiff
            Else
                newVolUp = newVol
                diffUp = myDiff
            End If
        Next

        myVolatility = oldVol
        ' If tolerance is never reached, the last midpoint is returned. With nIterations below 1
        ' the loop never runs and the result is 0.
        Return newVol
    End Function

    Public Sub initialize(ByVal n As Int32) Implements modValuation.IOptionAnalytics.initialize

    End Sub

    Public Sub calculateGreeks() Implements modValuation.IOptionAnalytics.calculateGreeks

    End Sub

    Public Function SatAfterThirdFri(ByVal inDate As Date) As Date
        Dim firstDay As Date
        Dim gap As Int32
        Dim outDate As Date

        ' Moves forward from the first of the month to its first Friday; each gap is the day count
        ' to that Friday.
        firstDay = DateSerial(Year:=inDate.Year, Month:=inDate.Month, Day:=1)
        Select Case firstDay.DayOfWeek
            Case DayOfWeek.Friday
                gap = 0
            Case DayOfWeek.Thursday
                gap = 1
            Case DayOfWeek.Wednesday
                gap = 2
            Case DayOfWeek.Tuesday
                gap = 3
            Case DayOfWeek.Monday
                gap = 4
            Case DayOfWeek.Saturday
                gap = 6
            Case DayOfWeek.Sunday
                gap = 5
        End Select

        ' Example: a month starting on Wednesday has gap 2, so the first Friday is the 3rd, the
        ' third Friday is the 17th and the result is Saturday the 18th.
        firstDay = DateAdd(DateInterval.Day, gap, firstDay)       ' Find the resulting Friday
        firstDay = DateAdd(DateInterval.Day, 14, firstDay)        ' Find the third Friday
        outDate = DateAdd(DateInterval.Day, 1, firstDay)          ' Get Satuday after third Friday

        Return outDate
    End Function

    ''' <summary>
    ''' Returns price at expiration
    ''' </summary>
    ''' <param name="s"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function payoff(ByVal s As Single) As Single

        ' Any code other than the put code is paid out as a call.
        If myOptionType = cTypePutOption Then
            payoff = Math.Max(myStrikePrice - s, 0.0F)
        Else
            payoff = Math.Max(s - myStrikePrice, 0.0F)
        End If
    End Function

    ''' <summary>
    ''' Calculates the value at time t, underlying price of s, using the forward rate rFwd.
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="t"></param>
    ''' <param name="rFwd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function valueAt(ByVal s As Single, ByVal t As Single, ByVal rFwd As Single) As Single
        Dim oldMaturity As Single
        Dim oldUnderlyingPrice As Single
        Dim optionPrice As Single

        ' At or beyond the expiry horizon, value is the intrinsic payoff, compounded at rFwd over
        ' the extra time t - myMaturity.
        If t >= myMaturity Then
            Return payoff(s) * Math.Exp(rFwd * (t - myMaturity))
        End If

        oldMaturity = myMaturity
        oldUnderlyingPrice = myUnderlyingPrice

        ' Temporarily makes t the time to maturity and s the spot, so the existing price formula
        ' can be reused. Both fields are put back before returning, leaving the object's inputs
        ' unchanged.
        myMaturity = t
        myUnderlyingPrice = s

        optionPrice = price()

        myMaturity = oldMaturity
        myUnderlyingPrice = oldUnderlyingPrice

        Return optionPrice
    End Function

End Class
