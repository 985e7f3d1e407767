''' <summary>
''' Builds a contribution-margin view of one security's income statement. It splits each cost line
''' into variable and fixed parts to get break-even sales and the degree of operating leverage.
''' setParameters lays out input rows from the security's stored values plus empty calculated rows.
''' calculate1 then reads every input again through cSecurity.getValue and writes the derived
''' figures into the grid by row label.
''' </summary>
Public Class clsAssetTurnOperLev
    Inherits clsDummyModel
#Region "PUBLIC INTERFACE functions"

    ''' <summary>
    ''' When clearGrid is True the grid is reset before any row is written. Rows given "" and
    ''' calcColor are placeholders that calculate1 fills. The fifth argument names the security
    ''' field wherever the row label differs from it, such as "Less COGS" for "Cost of Goods Sold".
    ''' </summary>
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then
            Call initializeGrid(cSecurity, grd, True)
        End If
        Call setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        Call setGrid("Less COGS", cSecurity.getValue("Cost of Goods Sold"), grd, inputColor, "Cost of Goods Sold")
        Call setGrid("Gross Margin", "", grd, calcColor)
        Call setGrid("Less SG&A", cSecurity.getValue("SG&A"), grd, inputColor, "SG&A")
        Call setGrid("Less Other", cSecurity.getValue("Other"), grd, inputColor, "Other")
        Call setGrid("Net Income Operations (EBIT)", "", grd, calcColor)

        Call setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)
        Call setGrid("% Variable COGS", cSecurity.getValue("% Variable COGS"), grd, inputColor)
        Call setGrid("% Variable SG&A", cSecurity.getValue("% Variable SG&A"), grd, inputColor)
        Call setGrid("% Variable Other", cSecurity.getValue("% Variable Other"), grd, inputColor)
        Call setGrid("Less Variable COGS", "", grd, calcColor)
        Call setGrid("Less Variable SG&A", "", grd, calcColor)
        Call setGrid("Less Variable Other", "", grd, calcColor)
        Call setGrid("Contribution Margin", "", grd, calcColor)
        Call setGrid("Less Fixed COGS", "", grd, calcColor)
        Call setGrid("Less Fixed SG&A", "", grd, calcColor)
        Call setGrid("Less Fixed Other", "", grd, calcColor)

    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim gm, ebit, cm, fc_cogs, fc_sga, fc_oth, ta, breakEvenSales, be, dol As Single
        Dim vc_cogs, vc_sga, vc_oth As Single
        Dim sales, cogs, sga, oth As Single
        sales = cSecurity.getValue("Sales")
        cogs = cSecurity.getValue("Cost of Goods Sold")
        Call setGrid("Gross Margin", FormatNumber(sales - cogs, 4), grd, calcColor)
        sga = cSecurity.getValue("SG&A")
        oth = cSecurity.getValue("Other")
        ebit = sales - cogs - sga - oth
        Call setGrid("Net Income Operations (EBIT)", FormatNumber(ebit, 4), grd, calcColor)
        ' Each percentage is applied as a fraction of its cost line. With COGS 600, SG&A 200,
        ' Other 50 and percentages 0.5, 0.25, 0.2, the variable parts are 300, 50 and 10.
        vc_cogs = cogs * cSecurity.getValue("% Variable COGS")
        vc_sga = sga * cSecurity.getValue("% Variable SG&A")
        vc_oth = oth * cSecurity.getValue("% Variable Other")
        Call setGrid("Less Variable COGS", vc_cogs, grd, calcColor)
        Call setGrid("Less Variable SG&A", vc_sga, grd, calcColor)
        Call setGrid("Less Variable Other", vc_oth, grd, calcColor)
        ' Continuing the example with sales 1000, the contribution margin is 1000 - 360 = 640.
        cm = sales - vc_cogs - vc_sga - vc_oth
        Call setGrid("Contribution Margin", FormatNumber(cm, 4), grd, calcColor)
        ' Fixed cost is the non-variable remainder of each line (300, 150 and 40, total 490), so
        ' the variable and fixed parts sum back to the original cost.
        fc_cogs = cogs - vc_cogs
        fc_sga = sga - vc_sga
        fc_oth = oth - vc_oth
        Call setGrid("Less Fixed COGS", fc_cogs, grd, calcColor)
        Call setGrid("Less Fixed SG&A", fc_sga, grd, calcColor)
        Call setGrid("Less Fixed Other", fc_oth, grd, calcColor)
        ' Because of that split, this figure equals ebit above: 640 - 490 = 150.
        Call setGrid("Operating Income (EBIT)", FormatNumber(cm - fc_cogs - fc_sga - fc_oth, 4), grd, calcColor)
        Call setGrid("Contribution Margin Ratio", FormatNumber(cm / sales, 4), grd, calcColor)
        ' Break-even sales is total fixed cost over the contribution margin ratio: 490 / 0.64 =
        ' 765.625, which is a B/E margin of 0.7656 of current sales.
        breakEvenSales = (fc_cogs + fc_sga + fc_oth) / (cm / sales)
        Call setGrid("B/E Sales Revenue = Total Fixed Costs/CMR", FormatNumber(breakEvenSales, 4), grd, calcColor)
        Call setGrid("B/E Margin", FormatNumber(breakEvenSales / sales, 4), grd, calcColor)
        ' In the example, 640 / 150 gives 4.2667.
        Call setGrid("Degree of Operating Leverage", FormatNumber(cm / ebit, 4), grd, calcColor)

    End Sub
#End Region

End Class
