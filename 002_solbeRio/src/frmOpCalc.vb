''' <summary>
''' Prices an option from the form's text boxes and, when a market price is given, backs out its
''' implied volatility. cmdCalculate_Click validates the inputs through chknumeric and picks one of
''' two IOptionAnalytics implementations from the chkAmer checkbox. It then sets the inputs on that
''' module and initializes it before reading the price. The last price and implied volatility are
''' kept in form fields so the copy buttons can put them on the clipboard. populate fills the inputs
''' from a clsSecurity, and a calculation must still be run afterwards.
''' </summary>
Public Class frmOpCalc
    ''' <summary>
    ''' Hold the results of the last calculation; until one succeeds, both copy buttons copy 0.
    ''' </summary>
    Dim oPrice, impVol As Single

    Private Sub cmdCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculate.Click
        Try
            Dim divyld, mktPrice As Single
            Dim volatility, interestRate, stockPrice, strike As Single
            Dim maturity As Single
            ' Inputs are checked in a fixed order and the first bad one shows a message and exits,
            ' leaving the earlier results in place.
            If Not chknumeric(txtUnderlying, stockPrice, "Stock Price") Then Exit Sub

            If Not chknumeric(txtVolatility, volatility, "Volatility") Then Exit Sub

            If Not chknumeric(txtInterestRate, interestRate, "Interest Rate") Then Exit Sub

            If Not chknumeric(txtStrikePrice, strike, "Strike Price") Then Exit Sub

            ' Dividend yield is optional: any unparseable entry silently becomes 0, and negatives
            ' are not rejected here.
            If Not Single.TryParse(txtDivYield.Text, divyld) Then
                divyld = 0
            End If

            'Create the option pricing module
            Dim ioptModule As IOptionAnalytics

            If chkAmer.CheckState = CheckState.Checked Then
                ioptModule = New clsOpTrinomial
            Else
                ioptModule = New clsBSOP
            End If

            ' A date entry sets the maturity from today; anything else, such as "0.25", must be a
            ' non-negative number.
            If Not myIsDate(txtMaturity.Text, serverCultureInfo) Then

                If Not chknumeric(txtMaturity, maturity, "Maturity") Then Exit Sub
                ioptModule.maturity = maturity
            Else
                ioptModule.baseDate = Now()
                ioptModule.maturityDate = CDate(txtMaturity.Text)
            End If
            If rdCall.Checked Then
                ioptModule.optionType = cTypeCallOption
            Else
                ioptModule.optionType = cTypePutOption
            End If
            ioptModule.riskFree = interestRate
            ioptModule.divYld = divyld
            ioptModule.strikePrice = strike
            ioptModule.volatility = volatility
            ioptModule.underlyingPrice = stockPrice

            'For the sake of simplicity, fix number of steps 
            'to 100 
            ioptModule.initialize(100)
            ' The price is read only after every input is set and initialize has run.
            oPrice = ioptModule.price
            lblPrice.Text = "Calc Option Price: " & FormatNumber(oPrice, 4)
            ' When the market price is missing or not above zero, impVol is reset to 0.
            impVol = 0
            If Not Single.TryParse(txtOptionPrice.Text, mktPrice) Then
                setlabeltext(lblImpVol, "Imp Vol N/A, check market option price", Color.Orange, Color.Navy)
            ElseIf mktPrice <= 0 Then
                setlabeltext(lblImpVol, "Imp Vol N/A, check market option price", Color.Orange, Color.Navy)
            Else
                ' The market price has to be set on the module before the implied volatility is
                ' solved.
                ioptModule.optionPrice = mktPrice
                impVol = ioptModule.impVolCalculator(100, 0.00001)
                lblImpVol.Text = "Implied volatility: " & FormatNumber(impVol, 5)
            End If
            setlabeltext(lblStatus, "Calculation complete", Color.LightGreen, Color.Black)
        Catch ex As Exception
            setlabeltext(lblStatus, "Error: " & ex.Message, Color.Red, Color.White)
        End Try
    End Sub
    ''' <summary>
    ''' x receives the parsed value even when false is returned; zero passes, since only values
    ''' below zero are refused.
    ''' </summary>
    Private Function chknumeric(ByVal txtbox As TextBox, ByRef x As Single, ByVal strHeader As String) As Boolean
        If Not Single.TryParse(txtbox.Text, x) Then
            myMsgBox(strHeader & " must be a numeric entry")
            Return False
        End If
        If x < 0 Then
            myMsgBox(strHeader & " must be a positive number")
            Return False
        End If
        Return True
    End Function

    'The calling routine passes in a clsSecurity object
    Public Sub populate(ByVal cSecurity As clsSecurity)
        txtUnderlying.Text = FormatNumber(cSecurity.getValue("Market Price"), 4)
        ' The strike is set equal to the underlying price, and maturity is given in numeric form.
        txtStrikePrice.Text = txtUnderlying.Text
        txtVolatility.Text = FormatNumber(cSecurity.getValue("Volatility"), 5)
        txtInterestRate.Text = FormatNumber(cSecurity.getValue("Risk Free Rate"), 4)
        txtMaturity.Text = "0.25"
        txtDivYield.Text = "0"

    End Sub

    Private Sub btnCopyPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyPrice.Click
        Clipboard.Clear()
        ' Copies at the same 4 decimals shown in the price label.
        Clipboard.SetText(FormatNumber(oPrice, 4))
        setlabeltext(lblStatus, "Price copied", Color.LightBlue, Color.Black)
    End Sub

    Private Sub btnCopyImpVol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyImpVol.Click
        Clipboard.Clear()
        Clipboard.SetText(FormatNumber(impVol, 5))
        setlabeltext(lblStatus, "Implied volatility copied", Color.Yellow, Color.Black)
    End Sub
End Class
