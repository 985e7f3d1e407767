''' <summary>
''' Price/book plus operating, financial and total leverage, built from sales and cost lines split
''' into variable and fixed parts.
''' </summary>
Public Class clsPBook4
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)
        Call setGrid("Price/Book", "", grd, calcColor)
        Call setGrid("Degree of Operating Leverage", "", grd, calcColor)
        Call setGrid("Degree of Financial Leverage", "", grd, calcColor)
        Call setGrid("Degree of Total Leverage", "", grd, calcColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)

        Dim contribution As Single, sales As Single, cgs As Single      'cost of goods sold
        Dim sgAdmin As Single, ie As Single        'sga
        Dim other As Single, operatingIncome As Single
        Dim price As Single, equity As Single
        Dim VarCGS As Single     ' variable costs      
        Dim varSGA As Single     ' variable costs
        Dim varOther As Single   ' variable costs
        Dim FixedCGS As Single   ' fixed costs
        Dim FixedSGA As Single   ' fixed costs
        Dim FixedOther As Single ' fixed costs
        Dim DTL As Single 'Degree of total leverage
        Dim DFL As Single 'Degree of financial leverage
        Dim DOL As Single 'Degree of Operating leverage

        ' extract the parameters needed for the calculations -->
        price = cSecurity.getValue("Market Price")
        equity = cSecurity.getValue("Book Value of Equity")
        Call setGridRatio("Price/Book", price, equity, grd, calcColor, 1)

        sales = cSecurity.getValue("Sales")
        cgs = cSecurity.getValue("Cost of Goods Sold")
        sgAdmin = cSecurity.getValue("SG&A")
        other = cSecurity.getValue("Other")
        operatingIncome = sales - cgs - sgAdmin - other
        VarCGS = cgs * cSecurity.getValue("% Variable COGS")
        varSGA = sgAdmin * cSecurity.getValue("% Variable SG&A")
        varOther = other * cSecurity.getValue("% Variable Other")
        ' contribution = sales less variable costs. The EBIT input is not read.
        contribution = sales - VarCGS - varSGA - varOther
        FixedCGS = cgs - VarCGS
        FixedSGA = sgAdmin - varSGA
        FixedOther = other - varOther
        ' operatingIncome = contribution less fixed costs.
        operatingIncome = contribution - FixedCGS - FixedSGA - FixedOther

        ie = cSecurity.getValue("Interest Expense")

        ' leverage ratios  -->
        ' Degree of Operating Leverage
        ' DOL > 1
        ' DOL is always greater than one when the firm has fixed costs.
        ' % change in EBIT (or any measure of income or cash flow)
        ' accompanying a % change in sales
        DOL = contribution / operatingIncome
        ' For example, sales 1000, variable costs 600, fixed costs 250 and interest 50 give
        ' contribution 400 and operating income 150, so DOL = 400 / 150 ≈ 2.67.
        Call setGrid("Degree of Operating Leverage", FormatNumber(DOL, 4), grd, calcColor)

        ' Degree of Financial Leverage
        ' DFL > 1
        ' DFL is always greater than one when the firm's EPS varies with
        ' its EBIT, not just its sales. when there is interest
        ' percent change in EPS attributable to a percent change in net profits
        DFL = operatingIncome / (operatingIncome - ie)
        ' With those numbers DFL = 150 / (150 − 50) = 1.5.
        Call setGrid("Degree of Financial Leverage", FormatNumber(DFL, 4), grd, calcColor)

        ' Degree of Total Leverage
        ' DTL > 1
        ' The change in EPS relative to sales == product of  DOL * DFL
        DTL = contribution / (operatingIncome - ie)
        ' DTL = 400 / 100 = 4.0, equal to DOL × DFL. Zero operating income, or operating income
        ' equal to interest, makes these divisions non-finite.
        Call setGrid("Degree of Total Leverage", FormatNumber(DTL, 4), grd, calcColor)


    End Sub
End Class
