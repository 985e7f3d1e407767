''' <summary>
''' Derives return on equity and the dividend growth it supports from net income, shareholders
''' equity and the payout ratio. setParameters fills the grid with the inputs and the retention
''' ratio, and calculate1 reads the values again from the security to write the two result rows.
''' </summary>
Public Class clsGROE
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Net Income", cSecurity.getValue("Net Income"), grd, inputColor)
        Call setGrid("Shareholders Equity", cSecurity.getValue("Shareholders Equity"), grd, inputColor)
        Call setGrid("Annual Dividend", cSecurity.getValue("Annual Dividend"), grd, inputColor)
        Call setGrid("Dividend Payout Ratio", cSecurity.getValue("Dividend Payout Ratio"), grd, calcColor)
        ' Retention is shown here as one minus the payout ratio; it is not stored back, so
        ' calculate1 recomputes the same factor.
        Call setGrid("Retention Ratio", 1 - cSecurity.getValue("Dividend Payout Ratio"), grd, calcColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        'ROE model --> determine the growth rate of dividends
        '     ROE = NI / bv, Gdvd = ROE(1-div payout)
        '     retention = 1 - dividend payout

        Dim roe As Single        'return on equity
        Dim ni As Single         'net income
        Dim bv As Single         'book value

        bv = cSecurity.getValue("Shareholders Equity")
        ni = cSecurity.getValue("Net Income")

        ' A zero equity value would make the division fail, so both result rows get "N/A" instead.
        If bv <> 0 Then
            roe = ni / bv
            Call setGrid("Return on Equity", roe, grd, calcColor)
            ' roe is reused to hold the growth rate: net income 50 over equity 400 gives 0.125,
            ' and with a payout of 0.4 the growth is 0.125 × 0.6 = 0.075.
            roe = roe * (1 - cSecurity.getValue("Dividend Payout Ratio"))
            Call setGrid("Fundamental Growth", roe, grd, calcColor)
        Else
            Call setGrid("Return on Equity", "N/A", grd, calcColor)
            Call setGrid("Fundamental Growth", "N/A", grd, calcColor)
        End If
    End Sub
End Class
