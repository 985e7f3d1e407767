''' <summary>
''' Extends the contribution-margin analysis with interest expense to get the degrees of financial
''' and total leverage. setParameters shows the income-statement inputs and prefills the variable
''' and fixed cost rows from stored security values. calculate1 recomputes those rows from the cost
''' lines and percentages, overwriting the prefilled values. It then derives contribution margin,
''' break-even figures and three leverage degrees, with each later figure built on ebit and cm from
''' earlier steps.
''' </summary>
Public Class clsFinLevFinLev
    Inherits clsDummyModel
#Region "PUBLIC INTERFACE functions"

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
        ' These rows are prefilled from stored values but written in calcColor, because calculate1
        ' replaces them with figures derived from cost times percentage.
        Call setGrid("Less Variable COGS", cSecurity.getValue("Less Variable COGS"), grd, calcColor, "Less Variable COGS")
        Call setGrid("Less Variable SG&A", cSecurity.getValue("Less Variable SG&A"), grd, calcColor, "Less Variable SG&A")
        Call setGrid("Less Variable Other", cSecurity.getValue("Less Variable Other"), grd, calcColor, "Less Variable Other")

        Call setGrid("Contribution Margin", "", grd, calcColor)
        Call setGrid("Less Fixed COGS", cSecurity.getValue("Less Fixed COGS"), grd, calcColor, "Less Fixed COGS")
        Call setGrid("Less Fixed SG&A", cSecurity.getValue("Less Fixed SG&A"), grd, calcColor, "Less Fixed SG&A")
        Call setGrid("Less Fixed Other", cSecurity.getValue("Less Fixed Other"), grd, calcColor, "Less Fixed Other")
        Call setGrid("Operating Income (EBIT)", "", grd, calcColor)
        Call setGrid("Interest Expense", cSecurity.getValue("Interest Expense"), grd, inputColor)

    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim gm, ebit, cm, fc_cogs, fc_sga, fc_oth, ta, breakEvenSales, be, dol, dfl, ie, dtl As Single
        Dim vc_cogs, vc_sga, vc_oth As Single
        Dim sales, cogs, sga, oth As Single
        sales = cSecurity.getValue("Sales")
        cogs = cSecurity.getValue("Cost of Goods Sold")
        Call setGrid("Gross Margin", FormatNumber(sales - cogs, 4), grd, calcColor)
        sga = cSecurity.getValue("SG&A")
        oth = cSecurity.getValue("Other")
        ebit = sales - cogs - sga - oth
        Call setGrid("Net Income Operations (EBIT)", FormatNumber(ebit, 4), grd, calcColor)
        ' Percentages act as fractions. With COGS 600, SG&A 200, Other 50 and rates 0.5, 0.25,
        ' 0.2, the variable costs are 300, 50 and 10, leaving a contribution margin of 640 on
        ' sales of 1000.
        vc_cogs = cogs * cSecurity.getValue("% Variable COGS")
        vc_sga = sga * cSecurity.getValue("% Variable SG&A")
        vc_oth = oth * cSecurity.getValue("% Variable Other")
        Call setGrid("Less Variable COGS", vc_cogs, grd, calcColor)
        Call setGrid("Less Variable SG&A", vc_sga, grd, calcColor)
        Call setGrid("Less Variable Other", vc_oth, grd, calcColor)
        cm = sales - vc_cogs - vc_sga - vc_oth
        Call setGrid("Contribution Margin", FormatNumber(cm, 4), grd, calcColor)
        fc_cogs = cogs - vc_cogs
        fc_sga = sga - vc_sga
        fc_oth = oth - vc_oth
        Call setGrid("Less Fixed COGS", fc_cogs, grd, calcColor)
        Call setGrid("Less Fixed SG&A", fc_sga, grd, calcColor)
        Call setGrid("Less Fixed Other", fc_oth, grd, calcColor)
        ' Fixed and variable parts sum back to each cost line, so this figure equals ebit (150 in
        ' the example).
        Call setGrid("Operating Income (EBIT)", FormatNumber(cm - fc_cogs - fc_sga - fc_oth, 4), grd, calcColor)
        Call setGrid("Contribution Margin Ratio", FormatNumber(cm / sales, 4), grd, calcColor)
        ' Break-even sales is fixed cost 490 over the ratio 0.64, which is 765.625.
        breakEvenSales = (fc_cogs + fc_sga + fc_oth) / (cm / sales)
        Call setGrid("B/E Sales Revenue = Total Fixed Costs/CMR", FormatNumber(breakEvenSales, 4), grd, calcColor)
        Call setGrid("B/E Margin", FormatNumber(breakEvenSales / sales, 4), grd, calcColor)
        Call setGrid("Degree of Operating Leverage", FormatNumber(cm / ebit, 4), grd, calcColor)
        ie = cSecurity.getValue("Interest Expense")
        ' Financial leverage uses earnings after interest. With EBIT 150 and interest 50, 150 /
        ' 100 = 1.5.
        Call setGrid("Degree of Financial Leverage", FormatNumber(ebit / (ebit - ie), 4), grd, calcColor)
        ' Total leverage is contribution margin over earnings after interest, which equals DOL
        ' times DFL: 640 / 100 = 6.4 = 4.2667 × 1.5.
        Call setGrid("Degree of Total Leverage", FormatNumber(cm / (ebit - ie), 4), grd, calcColor)

    End Sub
#End Region

End Class
