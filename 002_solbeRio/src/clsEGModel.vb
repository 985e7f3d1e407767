''' <summary>
''' Values a security with a two-stage abnormal earnings growth model. setParameters loads the
''' stage-one inputs into fields and echoes them to the grid. calculate2 then adds both discount
''' rates and the market price and calls acctEGModel. That method sizes the per-year arrays and
''' fills them through calculateEGModel, then solves for the implied expected return by bisection
''' (egModelER over egModelPV). showDetails only displays the arrays and totals left in the fields,
''' so it is meaningful only after setParameters and calculate2 have run, in that order.
''' </summary>
Public Class clsEGModel
    Inherits clsDummyModel

    Private myEG_D As Single
    Private myEG_D1 As Single
    Private myEG_CEPS As Single
    Private myEG_CEPS1 As Single
    Private myEG_CEPS2 As Single
    ''' <summary>
    ''' Years in stage one: the upper index of every per-year array and the number of year columns
    ''' in showDetails.
    ''' </summary>
    Private myEG_Y1 As Integer
    Private myEG_G1 As Single
    Private myEG_G2 As Single
    Private myEG_Ke1 As Single
    Private myEG_Ke2 As Single
    Private myEG_PR As Single

    Private xPrice As Single
    ''' <summary>
    ''' Implied expected return; -999 is the marker for "no root bracketed", tested elsewhere as
    ''' &lt; -998 or &gt; -998.
    ''' </summary>
    Private myER As Single

    ''' <summary>
    ''' Per-year arrays run from 1 to myEG_Y1 with element 0 unused; e and d start at year 1, the
    ''' others at year 2 because each refers to the prior year.
    ''' </summary>
    Private output() As String
    Private e() As Single
    Private d() As Single
    Private dpske() As Single
    Private cd() As Single
    Private ne() As Single
    Private aeg() As Single
    Private pvaegT() As Single
    Private pvaeg As Single
    Private cv As Single
    Private pvcv As Single
    Private ce As Single
    Private iv As Single


    Public Overrides Function needsRate1() As Boolean
        Return True
    End Function
    Public Overrides Function needsRate2() As Boolean
        Return True
    End Function
    Public Overrides Function hasDetails() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Reads only the fields stored by the last acctEGModel run. Year i goes in grid column i+1,
    ''' because column 0 holds labels and column 1 holds the single-valued results.
    ''' </summary>
    Public Overrides Sub showDetails(ByVal cSecurity As clsSecurity, _
                                            ByVal frm As frmSupport, _
                                            ByVal strLabel As String)
        Dim i As Integer
        frm.Text = strLabel
        With frm.DataGrid1
            .Columns.Clear()
            .Columns.Add("0", cSecurity.secName)
            .Columns.Add("1", "")
            For i = 1 To myEG_Y1
                .Columns.Add(i.ToString, i.ToString)
            Next i
            .Rows.Add(16)
        End With
        Call disableSorting(frm.DataGrid1)
        gridText(frm.DataGrid1, 1, 0) = "DPS"
        gridText(frm.DataGrid1, 2, 0) = "CEPS"
        gridText(frm.DataGrid1, 3, 0) = "Discount Rate (Ke)"
        gridText(frm.DataGrid1, 4, 0) = ("DPS Reinvested at Ke")
        gridText(frm.DataGrid1, 5, 0) = ("Cum Dividends")
        gridText(frm.DataGrid1, 6, 0) = ("Normal Earnings")
        gridText(frm.DataGrid1, 7, 0) = ("Abnormal Earnings Growth")
        gridText(frm.DataGrid1, 8, 0) = ("PV of AEG(t)")
        gridText(frm.DataGrid1, 9, 0) = ("PV of AEG")
        gridText(frm.DataGrid1, 10, 0) = ("Continuing Value")
        gridText(frm.DataGrid1, 11, 0) = ("Long Term Ke")
        gridText(frm.DataGrid1, 12, 0) = ("PV of Continuing Value")
        gridText(frm.DataGrid1, 13, 0) = ("Earnings to be capitalized")
        gridText(frm.DataGrid1, 14, 0) = ("Intrinsic Value")
        gridText(frm.DataGrid1, 15, 0) = ("Expected Return")


        For i = 1 To myEG_Y1
            gridText(frm.DataGrid1, 0, i + 1) = ""
            gridText(frm.DataGrid1, 1, i + 1) = FormatNumber(d(i), 4)
            gridText(frm.DataGrid1, 2, i + 1) = FormatNumber(e(i), 4)
        Next i

        ' Starts at year 2, the first year whose reinvestment, normal earnings and AEG entries are
        ' set by calculateEGModel.
        For i = 2 To myEG_Y1
            gridText(frm.DataGrid1, 3, i + 1) = FormatNumber(myEG_Ke1, 4)
            gridText(frm.DataGrid1, 4, i + 1) = FormatNumber(dpske(i), 4)
            gridText(frm.DataGrid1, 5, i + 1) = FormatNumber(cd(i), 4)
            gridText(frm.DataGrid1, 6, i + 1) = FormatNumber(ne(i), 4)
            gridText(frm.DataGrid1, 7, i + 1) = FormatNumber(aeg(i), 4)
            gridText(frm.DataGrid1, 8, i + 1) = FormatNumber(pvaegT(i), 4)
        Next i


        ' Summary totals go in column 2 when they are discounted sums and in column 1 for levels
        ' and rates.
        gridText(frm.DataGrid1, 9, 2) = FormatNumber(pvaeg, 4)

        gridText(frm.DataGrid1, 10, 1) = FormatNumber(cv, 4)
        gridText(frm.DataGrid1, 11, 1) = FormatNumber(myEG_Ke2, 4)
        gridText(frm.DataGrid1, 12, 2) = FormatNumber(pvcv, 4)
        gridText(frm.DataGrid1, 13, 2) = FormatNumber(ce, 4)
        gridText(frm.DataGrid1, 14, 1) = FormatNumber(iv, 4)

        ' -999 from egModelER means the price was not bracketed, so the row shows N/A instead of
        ' the marker.
        If (myER < -998) Then
            gridText(frm.DataGrid1, 15, 1) = "N/A"
        Else
            gridText(frm.DataGrid1, 15, 1) = FormatNumber(myER, 4)
        End If

        frm.DataGrid1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Arrays are reference types, so the ByVal arrays passed from acctEGModel are filled in place;
    ''' the five scalars come back through ByRef. The parameter names shadow the fields of the same
    ''' names.
    ''' </summary>
    Friend Sub calculateEGModel(ByVal e() As Single, _
                                ByVal d() As Single, _
                                ByVal dpske() As Single, _
                                ByVal cd() As Single, _
                                ByVal ne() As Single, _
                                ByVal aeg() As Single, _
                                ByVal pvaegT() As Single, _
                                ByRef cv As Single, _
                                ByRef pvcv As Single, _
                                ByRef pvaeg As Single, _
                                ByRef ce As Single, _
                                ByRef iv As Single)

        Dim i As Integer

        e(1) = myEG_CEPS1
        e(2) = myEG_CEPS2

        ' Years 3 onward grow by G1 from the forecast for year 2; for example, with CEPS2 = 2.20
        ' and G1 = 0.10, e(3) = 2.42.
        For i = 3 To myEG_Y1
            e(i) = e(i - 1) * (1 + myEG_G1)
        Next i

        ' Year 1 uses the given dividend; later years apply the payout ratio, so e(2) = 2.20 with
        ' PR = 0.4 gives d(2) = 0.88.
        d(1) = myEG_D1
        For i = 2 To myEG_Y1
            d(i) = e(i) * myEG_PR
        Next i

        pvaeg = 0
        For i = 2 To myEG_Y1
            ' Worked year 2 with e(1) = 2, d(1) = 0.8, e(2) = 2.2, Ke1 = 0.1: reinvestment 0.08,
            ' cum-dividend earnings 2.28, normal earnings 2.2, AEG 0.08, discounted 0.08 / 1.1 ≈
            ' 0.0727.
            dpske(i) = d(i - 1) * myEG_Ke1
            cd(i) = e(i) + dpske(i)
            ne(i) = e(i - 1) * (1 + myEG_Ke1)
            aeg(i) = cd(i) - ne(i)
            ' The exponent i-1 discounts year 2 by one period, so all values are measured at year
            ' 1.
            pvaegT(i) = aeg(i) / (1 + myEG_Ke1) ^ (i - 1)
            pvaeg = pvaeg + pvaegT(i)
        Next i

        ' Gordon growth on the last AEG with the stage-two rates; it needs Ke2 > G2. For example,
        ' AEG 0.1, G2 0.03 and Ke2 0.08 give 0.1 × 1.03 / 0.05 = 2.06.
        cv = aeg(myEG_Y1) * (1 + myEG_G2) / (myEG_Ke2 - myEG_G2)
        ' Brought back over Y1-1 periods at the stage-one rate, the same span as the final AEG
        ' term.
        pvcv = cv / (1 + myEG_Ke1) ^ (myEG_Y1 - 1)

        ' Year-1 earnings plus both discounted pieces, capitalized at Ke1; ce = 4 with Ke1 = 0.1
        ' gives iv = 40.
        ce = e(1) + pvaeg + pvcv
        iv = ce / myEG_Ke1

    End Sub

    ''' <summary>
    ''' Returns an 18-slot string array with slot 0 unused: 1 is the price, 2 the value, 3 the price
    ''' minus the value, 4 to 7 the P/E and PEG figures, and 8 to 17 echoes of the inputs. It also
    ''' refreshes the arrays and myER that showDetails reads.
    ''' </summary>
    Public Function acctEGModel() As String()

        Dim imp As Single
        output = New String(17) {}

        output(1) = FormatNumber(xPrice, 2)

        ' ReDim without Preserve gives each run fresh zeroed arrays sized to the current year
        ' count.
        ReDim e(myEG_Y1)
        ReDim d(myEG_Y1)
        ReDim dpske(myEG_Y1)
        ReDim cd(myEG_Y1)
        ReDim ne(myEG_Y1)
        ReDim aeg(myEG_Y1)
        ReDim pvaegT(myEG_Y1)

        calculateEGModel(e, d, dpske, cd, ne, aeg, pvaegT, cv, pvcv, pvaeg, ce, iv)

        output(2) = FormatNumber(iv, 4)
        output(3) = FormatNumber(xPrice - iv, 4)

        Dim pe As Single
        ' Trailing P/E, then PEG as P/E over percentage growth, divided by 100 again for output:
        ' price 40, CEPS 2 and CEPS1 2.2 give 20, then 20 / 10 = 2, written as 0.02.
        pe = xPrice / myEG_CEPS
        output(4) = FormatNumber(pe, 4)
        pe = pe / (100 * (myEG_CEPS1 / myEG_CEPS - 1))
        output(5) = FormatNumber(pe / 100, 4)
        pe = xPrice / myEG_CEPS1
        output(6) = FormatNumber(pe, 4)
        pe = pe / (100 * (myEG_CEPS2 / myEG_CEPS1 - 1))
        output(7) = FormatNumber(pe / 100, 4)


        output(8) = FormatNumber(myEG_CEPS, 4)
        output(9) = FormatNumber(myEG_CEPS1, 4)
        output(10) = FormatNumber(myEG_CEPS2, 4)
        output(11) = FormatNumber(myEG_Y1, 4)
        output(12) = FormatNumber(myEG_G1, 4)
        output(13) = FormatNumber(myEG_G2, 4)
        output(14) = FormatNumber(myEG_Ke1, 4)
        output(15) = FormatNumber(myEG_Ke2, 4)
        output(16) = FormatNumber(myEG_D1, 4)
        output(17) = FormatNumber(myEG_PR, 4)

        imp = xPrice * myEG_Ke1 - e(1)

        ' Must follow calculateEGModel, because egModelPV reads the aeg and e arrays it fills.
        myER = egModelER()

        Return output
    End Function
    ''' <summary>
    ''' Bisects r so that egModelPV(r) equals the price. The lower end sits just above G2 to keep r
    ''' - G2 positive. Endpoints with the same sign return -999, and a gap within 0.00001 at either
    ''' end or at a midpoint returns that rate.
    ''' </summary>
    Private Function egModelER() As Single

        Dim i As Integer
        Dim rlo As Single
        Dim rhi As Single
        Dim rmid As Single
        Dim pvlo As Single
        Dim pvhigh As Single
        Dim pvmid As Single


        rlo = myEG_G2 + 0.00001
        pvlo = egModelPV(rlo) - xPrice

        If (Math.Abs(pvlo) < 0.00001) Then
            Return rlo
        End If

        rhi = 100 * myEG_G2
        pvhigh = egModelPV(rhi) - xPrice

        If (pvhigh * pvlo > 0) Then
            Return (-999)
        End If

        If (Math.Abs(pvhigh) < 0.00001) Then
            Return rhi
        End If
        For i = 1 To 25
            rmid = (rhi + rlo) / 2
            pvmid = egModelPV(rmid) - xPrice

            If (Math.Abs(pvmid) < 0.00001) Then
                Return (rmid)
            End If

            ' Replaces whichever endpoint has the same sign as the midpoint, so the two ends keep
            ' opposite signs around the root.
            If (pvmid > 0 And pvhigh > 0) Then
                rhi = rmid
                pvhigh = pvmid
            ElseIf (pvmid > 0 And pvlo > 0) Then
                rlo = rmid
                pvlo = pvmid
            ElseIf (pvmid < 0 And pvhigh < 0) Then
                rhi = rmid
                pvhigh = pvmid
            ElseIf (pvmid < 0 And pvlo < 0) Then
                rlo = rmid
                pvlo = pvmid
            End If

        Next i

        ' After 25 halvings the interval has shrunk by 2^25; a starting width of 2.97 (G2 = 0.03)
        ' ends near 9e-8.
        Return (rmid)

    End Function
    ''' <summary>
    ''' Reprices the stored AEG stream with one rate r for discounting, continuing value and
    ''' capitalization, unlike calculateEGModel's Ke1/Ke2 split. Its locals shadow the fields, so
    ''' the stored results stay untouched.
    ''' </summary>
    Private Function egModelPV(ByVal r As Single) As Single

        Dim i As Integer

        Dim pvaeg As Single
        Dim cv As Single
        Dim pvcv As Single
        Dim ce As Single
        Dim iv As Single


        pvaeg = 0
        For i = 2 To myEG_Y1
            pvaeg = pvaeg + aeg(i) / (1 + r) ^ (i - 1)
        Next i

        cv = aeg(myEG_Y1) * (1 + myEG_G2) / (r - myEG_G2)
        pvcv = cv / (1 + r) ^ (myEG_Y1 - 1)

        ce = e(1) + pvaeg + pvcv
        iv = ce / r

        egModelPV = iv

    End Function
    ''' <summary>
    ''' Only the rates and the price are loaded here; the other inputs must already be in place from
    ''' setParameters.
    ''' </summary>
    Public Overrides Sub calculate2(ByVal cSecurity As clsSecurity, _
                                   ByVal grd As clsGrdData)

        Dim varArray(17) As String

        myEG_Ke1 = cSecurity.getImputedValue("Stage 1 Discount Rate")
        myEG_Ke2 = cSecurity.getImputedValue("Stage 2 Discount Rate")

        xPrice = cSecurity.getValue("Market Price")

        varArray = acctEGModel()


        Call setGrid("Calculated Value", varArray(2), grd, calcColor)
        Call setGrid("P/E Ratio", varArray(4), grd, calcColor)
        Call setGrid("PEG Ratio", varArray(5), grd, calcColor)
        Call setGrid("Leading P/E Ratio", varArray(6), grd, calcColor)
        Call setGrid("Forward PEG Ratio", varArray(7), grd, calcColor)

        If (myER > -998) Then
            Call setGrid("Expected Return", _
                         FormatNumber(myER, 4), _
                         grd, calcColor)
        Else
            Call setGrid("Expected Return", _
                         "N/A", _
                          grd, calcColor)
        End If
    End Sub

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, _
                                            ByVal grd As clsGrdData, _
                                            ByVal clearGrid As Boolean) As Boolean

        If (clearGrid) Then Call initializeGrid(cSecurity, grd, True)

        myEG_D = cSecurity.getValue("Annual Dividend")
        myEG_D1 = cSecurity.getValue("Year 1 Dividend")
        myEG_CEPS = cSecurity.getValue("Comprehensive Income")
        myEG_CEPS1 = cSecurity.getValue("Comprehensive Income 1")
        myEG_CEPS2 = cSecurity.getValue("Comprehensive Income 2")
        ' CInt rounds a fractional year count to the nearest integer, with halves going to the
        ' even value.
        myEG_Y1 = CInt(cSecurity.getValue("Years in Stage 1"))
        myEG_G1 = cSecurity.getValue("Stage 1 Growth Rate")
        myEG_G2 = cSecurity.getValue("Stage 2 Growth Rate")
        myEG_PR = cSecurity.getValue("Dividend Payout Ratio")

        Call setGrid("Year 1 Dividend", _
                     cSecurity.getValue("Year 1 Dividend"), _
                     grd, inputColor)
        Call setGrid("Comprehensive Income", _
                     cSecurity.getValue("Comprehensive Income"), _
                     grd, inputColor)
        Call setGrid("Comprehensive Income 1", _
                     cSecurity.getValue("Comprehensive Income 1"), _
                     grd, inputColor)
        Call setGrid("Comprehensive Income 2", _
                     cSecurity.getValue("Comprehensive Income 2"), _
                     grd, inputColor)
        Call setGrid("Years in Stage 1", _
                     cSecurity.getValue("Years in Stage 1"), _
                     grd, inputColor)
        Call setGrid("Stage 1 Growth Rate", _
                      cSecurity.getValue("Stage 1 Growth Rate"), _
                      grd, inputColor)
        Call setGrid("Stage 2 Growth Rate", _
                     cSecurity.getValue("Stage 2 Growth Rate"), _
                     grd, inputColor)
        ' The payout ratio is written with the imputed colour, while the other inputs use the
        ' input colour.
        Call setGrid("Dividend Payout Ratio", _
                     cSecurity.getValue("Dividend Payout Ratio"), _
                      grd, imputedColor)
    End Function
End Class
