' Turns seven balance-sheet and income figures of a security into five ratios, weights them into
' one score and maps that score to a letter grade. calculate1 calls calcAltman, which reads the
' figures through getValue and keeps the inputs, ratios and score in fields, then posts the score
' and grade to named grid rows. setParameters copies the same figures into that grid. showDetails
' draws its breakdown from the kept fields, so it shows zeros until calcAltman has run.
Imports System.Windows.Forms

Public Class clsAltmanModel
    Inherits clsDummyModel

    ''' <summary>
    ''' Weights for the ratios x1 through x5, in order; showDetails also prints them in its Weight
    ''' column.
    ''' </summary>
    Private Const a_fac1 As Single = 1.2
    Private Const a_fac2 As Single = 1.4
    Private Const a_fac3 As Single = 3.3
    Private Const a_fac4 As Single = 0.6
    Private Const a_fac5 As Single = 0.999

    ''' <summary>
    ''' Raw inputs from the latest calcAltman or setParameters call, echoed in the input section of
    ''' showDetails.
    ''' </summary>
    Friend myALT_TA As Single
    Friend myALT_NWC As Single
    Friend myALT_RE As Single
    Friend myALT_EBIT As Single
    Friend myALT_SE As Single
    Friend myALT_TL As Single
    Friend myALT_S As Single

    ''' <summary>
    ''' Ratios and score from the latest calcAltman call; they stay on the instance for showDetails
    ''' to read back.
    ''' </summary>
    Private z As Single
    Private x1 As Single
    Private x2 As Single
    Private x3 As Single
    Private x4 As Single
    Private x5 As Single

    ''' <summary>
    ''' Returns the weighted sum of the five ratios. For example, ratios 0.2, 0.1, 0.1, 1 and 1 give
    ''' 0.24 + 0.14 + 0.33 + 0.6 + 0.999 = 2.309.
    ''' </summary>
    Public Function calcAltman(ByVal cSecurity As clsSecurity) As Single
        myALT_TA = cSecurity.getValue("Total Assets")
        myALT_NWC = cSecurity.getValue("Net Working Capital")
        myALT_RE = cSecurity.getValue("Retained Earnings")
        myALT_EBIT = cSecurity.getValue("EBIT")
        myALT_SE = cSecurity.getValue("Shareholders Equity")
        myALT_TL = cSecurity.getValue("Total Liabilities")
        myALT_S = cSecurity.getValue("Sales")

        ' first calculate all the inputs
        x1 = myALT_NWC / myALT_TA
        ' These are Single divisions, so a zero Total Assets or Total Liabilities gives infinity
        ' or NaN rather than an error, and that value carries into z.
        x2 = myALT_RE / myALT_TA
        x3 = myALT_EBIT / myALT_TA
        x4 = myALT_SE / myALT_TL
        x5 = myALT_S / myALT_TA

        ' now calculate Z
        z = a_fac1 * x1
        z = z + a_fac2 * x2
        z = z + a_fac3 * x3
        z = z + a_fac4 * x4
        z = z + a_fac5 * x5

        calcAltman = z

    End Function
    ''' <summary>
    ''' Cases are tested top-down and the first threshold the score reaches wins, so 3.0 fails 4 and
    ''' 3.5 and returns "A", while the 2.309 example returns "BB". A NaN score meets no threshold
    ''' and falls through to "D".
    ''' </summary>
    Public Function creditRating(ByVal zScore As Single) As String
        ' just assign a letter grade for now
        Select Case zScore
            Case Is >= 4
                creditRating = "AAA"
            Case Is >= 3.5
                creditRating = "AA"
            Case Is >= 2.9
                creditRating = "A"
            Case Is >= 2.5
                creditRating = "BBB"
            Case Is >= 2.25
                creditRating = "BB"
            Case Is >= 2
                creditRating = "B"
            Case Is >= 1.8
                creditRating = "C"
            Case Else
                creditRating = "D"
        End Select

    End Function

    ''' <summary>
    ''' Optionally resets the grid, refreshes the stored inputs and writes each figure to its named
    ''' row, with EBIT in the calculated color and the others in the input color.
    ''' </summary>
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid = True Then modValuation.initializeGrid(cSecurity, grd, True)

        myALT_TA = cSecurity.getValue("Total Assets")
        myALT_NWC = cSecurity.getValue("Net Working Capital")
        myALT_RE = cSecurity.getValue("Retained Earnings")
        myALT_EBIT = cSecurity.getValue("EBIT")
        myALT_SE = cSecurity.getValue("Shareholders Equity")
        myALT_TL = cSecurity.getValue("Total Liabilities")
        myALT_S = cSecurity.getValue("Sales")

        modValuation.setGrid("Total Assets", cSecurity.getValue("Total Assets"), grd, inputColor)
        modValuation.setGrid("Net Working Capital", cSecurity.getValue("Net Working Capital"), grd, inputColor)
        modValuation.setGrid("Retained Earnings", cSecurity.getValue("Retained Earnings"), grd, inputColor)
        modValuation.setGrid("EBIT", cSecurity.getValue("EBIT"), grd, calcColor)
        modValuation.setGrid("Shareholders Equity", cSecurity.getValue("Shareholders Equity"), grd, inputColor)
        modValuation.setGrid("Total Liabilities", cSecurity.getValue("Total Liabilities"), grd, inputColor)
        modValuation.setGrid("Sales", cSecurity.getValue("Sales"), grd, inputColor)

    End Function

    ''' <summary>
    ''' Refreshes the stored ratios and score through calcAltman before posting them, which
    ''' showDetails depends on.
    ''' </summary>
    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        ' Calculate the model and post the results to the grid
        Dim zScore As Single = calcAltman(cSecurity)
        modValuation.setGrid("Z-Score", zScore, grd, calcColor)
        modValuation.setGrid("Implied Rating", creditRating(zScore), grd, calcColor)
    End Sub

    Public Overrides Function hasDetails() As Boolean
        Return True
    End Function
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, ByVal frm As frmSupport, ByVal strLabel As String)

        ' change the label on the form
        frm.Text = strLabel

        ' first set up the columns
        Dim grd As DataGridView = frm.DataGrid1

        grd.Columns.Clear()
        grd.Columns.Add("0", cSecurity.secName)
        grd.Columns.Add("1", "")
        grd.Columns.Add("2", "")
        grd.Columns.Add("3", "")
        grd.Columns.Add("4", "")
        ' Fifteen rows: headers in row 0, ratios in rows 1 to 5, the score in row 6, an "Inputs"
        ' label in row 7 and the seven inputs in rows 8 to 14.
        grd.Rows.Add(15)

        ' then fill the grid with labels and values
        disableSorting(frm.DataGrid1)

        ' set_gridText takes the row before the column, so these fill the header row over columns
        ' 2 to 4.
        set_gridText(frm.DataGrid1, 0, 2, "Value")
        set_gridText(frm.DataGrid1, 0, 3, "Weight")
        set_gridText(frm.DataGrid1, 0, 4, "Product")

        set_gridText(frm.DataGrid1, 1, 0, "Net Working Capital/Total Assets")
        set_gridText(frm.DataGrid1, 2, 0, "Retained Earnings/Total Assets")
        set_gridText(frm.DataGrid1, 3, 0, "EBIT/Total Assets")
        set_gridText(frm.DataGrid1, 4, 0, "Shareholders Equity/Total Liabilities")
        set_gridText(frm.DataGrid1, 5, 0, "Sales/Total Assets")
        set_gridText(frm.DataGrid1, 6, 0, "Z-Score")


        set_gridText(frm.DataGrid1, 1, 1, "R1")
        set_gridText(frm.DataGrid1, 2, 1, "R2")
        set_gridText(frm.DataGrid1, 3, 1, "R3")
        set_gridText(frm.DataGrid1, 4, 1, "R4")
        set_gridText(frm.DataGrid1, 5, 1, "R5")

        set_gridText(frm.DataGrid1, 1, 2, FormatNumber(x1, 4))
        set_gridText(frm.DataGrid1, 2, 2, FormatNumber(x2, 4))
        set_gridText(frm.DataGrid1, 3, 2, FormatNumber(x3, 4))
        set_gridText(frm.DataGrid1, 4, 2, FormatNumber(x4, 4))
        set_gridText(frm.DataGrid1, 5, 2, FormatNumber(x5, 4))
        ' The score goes in the Product column because it is the sum of the products in rows 1 to
        ' 5.
        set_gridText(frm.DataGrid1, 6, 4, FormatNumber(z, 4))

        set_gridText(frm.DataGrid1, 1, 3, FormatNumber(a_fac1, 4))
        set_gridText(frm.DataGrid1, 2, 3, FormatNumber(a_fac2, 4))
        set_gridText(frm.DataGrid1, 3, 3, FormatNumber(a_fac3, 4))
        set_gridText(frm.DataGrid1, 4, 3, FormatNumber(a_fac4, 4))
        set_gridText(frm.DataGrid1, 5, 3, FormatNumber(a_fac5, 4))

        set_gridText(frm.DataGrid1, 1, 4, FormatNumber(a_fac1 * x1, 4))
        set_gridText(frm.DataGrid1, 2, 4, FormatNumber(a_fac2 * x2, 4))
        set_gridText(frm.DataGrid1, 3, 4, FormatNumber(a_fac3 * x3, 4))
        set_gridText(frm.DataGrid1, 4, 4, FormatNumber(a_fac4 * x4, 4))
        set_gridText(frm.DataGrid1, 5, 4, FormatNumber(a_fac5 * x5, 4))


        ' echo the inputs
        set_gridText(frm.DataGrid1, 7, 0, "Inputs")
        set_gridText(frm.DataGrid1, 8, 0, "Total Assets")
        set_gridText(frm.DataGrid1, 9, 0, "Net Working Capital")
        set_gridText(frm.DataGrid1, 10, 0, "Retained Earnings")
        set_gridText(frm.DataGrid1, 11, 0, "EBIT")
        set_gridText(frm.DataGrid1, 12, 0, "Shareholders Equity")
        set_gridText(frm.DataGrid1, 13, 0, "Total Liabilities")
        set_gridText(frm.DataGrid1, 14, 0, "Sales")

        ' These come from the latest calcAltman or setParameters call, so they can disagree with
        ' the ratios above if setParameters last ran on another security.
        set_gridText(frm.DataGrid1, 8, 1, FormatNumber(myALT_TA, 4))
        set_gridText(frm.DataGrid1, 9, 1, FormatNumber(myALT_NWC, 4))
        set_gridText(frm.DataGrid1, 10, 1, FormatNumber(myALT_RE, 4))
        set_gridText(frm.DataGrid1, 11, 1, FormatNumber(myALT_EBIT, 4))
        set_gridText(frm.DataGrid1, 12, 1, FormatNumber(myALT_SE, 4))
        set_gridText(frm.DataGrid1, 13, 1, FormatNumber(myALT_TL, 4))
        set_gridText(frm.DataGrid1, 14, 1, FormatNumber(myALT_S, 4))

        ' size the columns to show all of the data at once
        frm.DataGrid1.AutoResizeColumns()


    End Sub

End Class
