''' <summary>
''' Presents a one-screen valuation summary by pulling ratios already computed by the security
''' object and an Altman Z-score, instead of deriving them from raw inputs. Only setParameters is
''' implemented, so everything is filled in at layout time. Rows given "" in rawColor act as section
''' headings above their ratios.
''' </summary>
Public Class clsPSummary
    Inherits clsDummyModel
#Region "PUBLIC INTERFACE functions"
    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then
            Call initializeGrid(cSecurity, grd, True)
        End If
        ' When boolCalcAll is False, the header text of grid columns 1 and 2 is blanked.
        If Not boolCalcAll Then
            grd.dg.Columns(1).HeaderText = ""
            grd.dg.Columns(2).HeaderText = ""
        End If

        Call setGrid("Price to Earnings", "", grd, rawColor)
        Call setGrid("P/E Ratio", cSecurity.getPERatio, grd, calcColor)

        Call setGrid("Price to Sales", "", grd, rawColor)
        Call setGrid("Price/Sales Ratio", cSecurity.getPriceSalesRatio, grd, calcColor)

        Call setGrid("Price to Book", "", grd, rawColor)
        Call setGrid("Price/Book", cSecurity.getPriceBookRatio, grd, calcColor)

        Call setGrid("Price to Cash Ratios", "", grd, rawColor)
        Call setGrid("Price/Operating Cash Flow", cSecurity.getPriceOperCFRatio, grd, calcColor)
        Call setGrid("Price/FCFE", cSecurity.getPriceFCFERatio, grd, calcColor)
        Call setGrid("Quality of Earnings", "", grd, rawColor)
        Call setGrid("Accrual Ratio (Balance Sheet)", cSecurity.getQualityOfEarnings("Accrual Ratio (Balance Sheet)"), grd, calcColor)
        Call setGrid("Accrual Ratio (Cash Flow Statement)", cSecurity.getQualityOfEarnings("Accrual Ratio (Cash Flow Statement)"), grd, calcColor)
        Call setGrid("Percent Operating Accruals", cSecurity.getPctOperAccruals, grd, calcColor)

        'COLUMN 4
        Call setGrid("Altman Model", "", grd, rawColor)
        Dim zScore As Single
        ' A fresh Altman model scores the security. The same score is shown to five decimals and
        ' passed back to creditRating to give the implied rating row.
        Dim zAltman As clsAltmanModel = New clsAltmanModel()
        zScore = zAltman.calcAltman(cSecurity)
        Call setGrid("Z-Score", FormatNumber(zScore, 5), grd, calcColor)
        Call setGrid("Implied Rating", zAltman.creditRating(zScore), grd, calcColor)

    End Function

#End Region

End Class
