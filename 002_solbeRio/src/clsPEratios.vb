''' <summary>
''' Computes earnings multiples of a security from its market price, current and expected earnings
''' per share and growth rate. setParameters writes the inputs and blank rows for the results.
''' calculate1 fills those rows with price over each earnings figure and then divides each multiple
''' by the growth rate in percent.
''' </summary>
Public Class clsPERatios
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Earnings Per Share", cSecurity.getValue("Earnings Per Share"), grd, inputColor)
        Call setGrid("Growth Rate", cSecurity.getValue("Growth Rate"), grd, inputColor)
        Call setGrid("Price to Earnings Ratio", "", grd, calcColor)
        Call setGrid("Expected EPS", cSecurity.getValue("Expected EPS"), grd, inputColor)
        Call setGrid("Price/E(EPS)", "", grd, calcColor)
        Call setGrid("PEG Ratio", "", grd, calcColor)
        Call setGrid("PE(E)G Ratio", "", grd, calcColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim eps As Single, peg As Single, ExpEPS As Single
        Dim price As Single, g_rate As Single

        price = cSecurity.getValue("Market Price")
        eps = cSecurity.getValue("Earnings Per Share")
        ' Trailing price to earnings, price over current earnings per share.
        Call setGridRatio("Price to Earnings Ratio", price, eps, grd, calcColor, 1)
        ExpEPS = cSecurity.getValue("Expected EPS")
        ' Forward multiple, price over the expected earnings per share input.
        Call setGridRatio("Price/E(EPS)", price, ExpEPS, grd, calcColor, 1)
        g_rate = cSecurity.getValue("Growth Rate")

        ' peg ratio denominator: divide  by zero case  ---->>>
        If g_rate <> 0 And eps <> 0 Then
            ' Both growth and earnings must be nonzero, or the row shows "N/A". The growth rate is
            ' held as a fraction, so it is multiplied by 100: price 30, EPS 2 and growth 0.15 give
            ' 15 / 15 = 1.0.
            peg = price / eps / (g_rate * 100)
            Call setGrid("PEG Ratio", FormatNumber(peg, 4), grd, calcColor)
        Else
            Call setGrid("PEG Ratio", "N/A", grd, calcColor)
        End If

        ' peg ratio denominator: divide  by zero case  ---->>>
        g_rate = cSecurity.getValue("Growth Rate")
        If g_rate <> 0 And ExpEPS <> 0 Then
            ' The same ratio is built on expected EPS; with EPS 2.5 the example gives 12 / 15 =
            ' 0.8.
            peg = price / ExpEPS / (g_rate * 100)
            Call setGrid("PE(E)G Ratio", FormatNumber(peg, 4), grd, calcColor)
        Else
            Call setGrid("PE(E)G Ratio", "N/A", grd, calcColor)
        End If

    End Sub
End Class
