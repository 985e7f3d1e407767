''' <summary>
''' Analyses sales based margins and the break-even point of a security. setParameters writes the
''' sales, cost and EBIT inputs with blank result rows. calculate1 splits each cost line into
''' variable and fixed parts using the percentage inputs. It then derives the contribution margin
''' ratio, the break-even sales revenue and the margin of safety from that split.
''' </summary>
Public Class clsPSales
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        Call setGrid("Price/Sales", "", grd, calcColor)
        Call setGrid("Cost of Goods Sold", cSecurity.getValue("Cost of Goods Sold"), grd, inputColor)
        Call setGrid("Gross Profit Margin", "", grd, calcColor)
        Call setGrid("EBIT", cSecurity.getValue("EBIT"), grd, calcColor)
        Call setGrid("Operating Profit Margin", "", grd, calcColor)
        Call setGrid("Contribution Margin Ratio", "", grd, calcColor)
        Call setGrid("B/E Sales Revenue = Total Fixed Costs/CMR", "", grd, calcColor)
        Call setGrid("B/E Margin", "", grd, calcColor)
        Call setGrid("Margin of Safety", "", grd, calcColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim sales As Single
        Dim cgs As Single        'cost of goods sold
        Dim sgAdmin As Single    'sga
        Dim EBIT As Single
        Dim other As Single
        Dim contribution As Single
        Dim varCGS As Single     ' variable costs      
        Dim varSGA As Single     ' variable costs
        Dim varOther As Single   ' variable costs
        Dim FixedCGS As Single   ' fixed costs
        Dim FixedSGA As Single   ' fixed costs
        Dim FixedOther As Single ' fixed costs
        Dim breakEvenSales As Single

        sales = cSecurity.getValue("Sales")
        ' Market price over sales.
        Call setGridRatio("Price/Sales", cSecurity.getValue("Market Price"), sales, grd, calcColor, 1)
        cgs = cSecurity.getValue("Cost of Goods Sold")
        ' Gross margin is sales less cost of goods sold, over sales.
        Call setGridRatio("Gross Profit Margin", sales - cgs, sales, grd, calcColor, 1)
        sgAdmin = cSecurity.getValue("SG&A")
        other = cSecurity.getValue("Other")
        ' EBIT is read as an input, not derived from the cost lines, so the operating margin can
        ' disagree with the cost split below.
        EBIT = cSecurity.getValue("EBIT")
        Call setGridRatio("Operating Profit Margin", EBIT, sales, grd, calcColor, 1)
        ' Each variable share is the cost line times its "% Variable" fraction; the rest of the
        ' line is treated as fixed.
        varCGS = cgs * cSecurity.getValue("% Variable COGS")
        varSGA = sgAdmin * cSecurity.getValue("% Variable SG&A")
        varOther = other * cSecurity.getValue("% Variable Other")
        ' contribution = sales less variable costs.
        contribution = sales - varCGS - varSGA - varOther
        ' Fixed costs are what remains of each cost line after its variable part.
        FixedCGS = cgs - varCGS
        FixedSGA = sgAdmin - varSGA
        FixedOther = other - varOther

        'contribution margin ratio:
        Call setGrid("Contribution Margin Ratio", FormatNumber(contribution / sales, 4), grd, calcColor)

        ' Break-even revenue is total fixed cost over the contribution margin ratio. For example,
        ' take sales of 1000, cost of goods of 600 at 50% variable, SG&A of 200 at 25% variable
        ' and no other costs. The variable costs are 350, so contribution is 650 and the ratio is
        ' 0.65. The fixed costs are 450, so break-even is 450 / 0.65 ≈ 692.31. The margin of
        ' safety is then 1000 − 692.31 = 307.69, and the B/E margin is about 0.69.
        breakEvenSales = (FixedCGS + FixedSGA + FixedOther) / (contribution / sales)
        ' break even sales revenue for operating
        Call setGrid("B/E Sales Revenue = Total Fixed Costs/CMR", FormatNumber(breakEvenSales, 4), grd, calcColor)

        ' break even sales relative to sales
        Call setGridRatio("B/E Margin", breakEvenSales, sales, grd, calcColor, 1)

        ' margin of safety
        Call setGrid("Margin of Safety", FormatNumber(sales - breakEvenSales, 4), grd, calcColor)
    End Sub
End Class
