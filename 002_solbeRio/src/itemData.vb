''' <summary>
''' Holds one named value series with display colour and date strings, and computes summary
''' statistics over a chosen index window. calcPortStat turns each value in the window into a level,
''' change, log change or simple return through getReturn. It then fills the private fields behind
''' the read-only properties: mean, volatility, skewness, excess kurtosis, lag-one autocorrelation
''' and Jarque-Bera. These properties read zero until calcPortStat has run with values set.
''' </summary>
Public Class itemData
    Public strTicker, strData As String
    Public strDates() As String
    Public values() As Single
    Public clr As Color
    Public boolHaveData As Boolean
    Public website As String
    Public strStartDate As String

    Public ReadOnly Property mean As Single
        Get
            Return myMean
        End Get

    End Property

    Public ReadOnly Property vol As Single
        Get
            Return myVol
        End Get

    End Property

    Public ReadOnly Property skew As Single
        Get
            Return mySkew
        End Get

    End Property

    Public ReadOnly Property kurt As Single
        Get
            Return myKurt
        End Get

    End Property

    Public ReadOnly Property jbStat As Single
        Get
            Return myJBStat
        End Get

    End Property


    Public ReadOnly Property autoCorr As Single
        Get

            Return myAutoCorr
        End Get

    End Property

    Private myMean, myVol, mySkew, myKurt, myJBStat, myAutoCorr As Single
    ''' <summary>
    ''' These codes select the transform getReturn applies, and callers pass one back as retType.
    ''' </summary>
    Public cRetLevel As Integer = 1
    Public cRetChange As Integer = 2
    Public cRetLogChange As Integer = 3
    Public cRetReturn As Integer = 4

    ''' <summary>
    ''' Example: values(i-1)=50 and values(i)=55 give 55 as a level, 5 as a change, 0.1 as a return
    ''' and about 0.0953 as a log change. Returns and log changes give 0 when the previous value is
    ''' not positive, which avoids dividing by zero or taking the log of a non-positive number.
    ''' </summary>
    Private Function getReturn(ByVal i As Integer, ByVal retType As Integer)
        If retType = cRetLogChange Then
            If values(i - 1) > 0 Then
                Return Math.Log(values(i) / values(i - 1))
            Else
                Return 0
            End If
        ElseIf retType = cRetLevel Then
            Return values(i)
        ElseIf retType = cRetChange Then
            Return values(i) - values(i - 1)
        ElseIf retType = cRetReturn Then
            If values(i - 1) > 0 Then
                Return values(i) / values(i - 1) - 1
            Else
                Return 0
            End If

        End If
        ' An unrecognised retType falls back to the level.
        Return values(i)
    End Function

    Public Sub calcPortStat(ByVal iStart As Integer, ByVal iEnd As Integer, ByVal retType As Integer)

        If values Is Nothing Then Exit Sub
        Dim skewR, kurtR As Single
        Dim meanskew, meankurt, delta As Single

        Dim i As Integer
        Dim nObs, uB As Integer

        uB = values.GetUpperBound(0)
        ' Index 0 holds no value. Levels start at index 1; changes, log changes and returns read
        ' the value before each one, so they start at index 2. An iStart past the end or an iEnd
        ' below 1 widens the range to the whole series.
        Dim iFirst As Integer = If(retType = cRetLevel, 1, 2)
        If iStart < iFirst Then iStart = iFirst
        If iStart > uB Then iStart = iFirst
        If iEnd < 1 Then iEnd = uB
        If iEnd > uB Then iEnd = uB
        nObs = iEnd - iStart + 1
        If nObs < 1 Then nObs = 2

        myMean = 0
        For i = iStart To iEnd
            myMean += getReturn(i, retType)
        Next
        myMean /= nObs

        myVol = 0
        mySkew = 0
        myKurt = 0
        ' Squared, cubed and fourth-power deviations are summed raw here, and the moment steps
        ' below scale them in two different ways.
        For i = iStart To iEnd
            myVol += (getReturn(i, retType) - myMean) * (getReturn(i, retType) - myMean)
            mySkew += (getReturn(i, retType) - myMean) ^ 3
            myKurt += (getReturn(i, retType) - myMean) ^ 4
        Next

        myAutoCorr = 0
        For i = iStart + 1 To iEnd
            ' These lag-one cross products of deviations are later divided by nObs - 1 and then by
            ' the population variance.
            myAutoCorr += (getReturn(i - 1, retType) - myMean) * (getReturn(i, retType) - myMean)
        Next
        myAutoCorr /= (nObs - 1)

        'compute moments
        delta = myVol
        meanskew = mySkew
        meankurt = myKurt
        myVol = myVol / nObs

        myAutoCorr = myAutoCorr / myVol

        myVol = Math.Sqrt(myVol)
        ' Sample skewness needs more than three observations and excess kurtosis more than four;
        ' otherwise -999 marks the value as unavailable.
        If nObs > 3 Then
            mySkew = mySkew * (nObs / (nObs - 1)) / (nObs - 2)
            mySkew /= myVol ^ 3
        Else
            mySkew = -999
        End If
        If nObs > 4 Then
            myKurt *= nObs / (nObs - 1)
            myKurt = myKurt * ((nObs + 1) / (nObs - 2)) / (nObs - 3)
            myKurt /= myVol ^ 4
            myKurt -= 3 * ((nObs - 1) / (nObs - 2)) * ((nObs - 1) / (nObs - 3))
        Else
            myKurt = -999
        End If
        'compute moments
        delta /= nObs
        meanskew /= nObs
        meankurt /= nObs

        ' Population skewness and kurtosis come from the saved sums. Jarque-Bera is n/6 times
        ' skewness squared plus n/24 times the squared excess kurtosis.
        skewR = meanskew / (delta ^ 1.5)
        kurtR = meankurt / (delta ^ 2)


        skewR = skewR * skewR * (nObs / 6.0#)
        kurtR = nObs / 24.0# * (kurtR - 3) * (kurtR - 3)
        myJBStat = skewR + kurtR

    End Sub
End Class
