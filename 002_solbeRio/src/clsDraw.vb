' Renders charts into PictureBox images: a layered pie with a color-keyed legend table, a
' multi-series line chart fed from a DataGridView, a histogram, point and line plots, and text,
' and it converts mouse pixels back to data values. Every drawing routine builds a Bitmap, draws
' on it through a Graphics, and assigns it to pBox.Image. The plot routines map data to pixels
' through a drawScale (pixel = a + b*y, c + d*x), which its calc methods compute from the bitmap
' size. Pie slices must be set after initializePie, and plot points after initializePlotData,
' because those calls allocate the storage.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class clsDraw

    ''' <summary>
    ''' Points queued by setPlotPoint, in insertion order, for plotLine and plotPoints.
    ''' </summary>
    Private arrPlotData As ArrayList

    Public Class plotPoint
        Public x As Single
        Public y As Single
        Public clr As Color
    End Class

    Private nPiePoints As Integer
    ''' <summary>
    ''' Pie arrays are used from index 1 to nPiePoints; index 0 is allocated but never drawn.
    ''' </summary>
    Private pieData() As Single
    Private pieColor() As Color
    Private pieKey() As String

    ''' <summary>
    ''' ReDim(nPoints) gives indices 0..nPoints, so the 1-based slices fit. It also resets the
    ''' color-to-text table that drawPie fills.
    ''' </summary>
    Public Sub initializePie(ByVal nPoints As Integer)
        nPiePoints = nPoints
        ReDim pieData(nPoints)
        ReDim pieColor(nPoints)
        ReDim pieKey(nPoints)
        pieClickData = New Hashtable
    End Sub

    Public Sub setPieDataColor(ByVal i As Integer, ByVal xData As Single, ByVal cColor As Color, ByVal strKey As String)
        ' An index past the slice count overwrites slice 1 instead of overflowing the array.
        If i > nPiePoints Then i = 1
        ' Negative values are stored as magnitudes so that every slice angle is non-negative.
        pieData(i) = Math.Abs(xData)
        pieColor(i) = cColor
        pieKey(i) = strKey
    End Sub

    Private Sub erasePie(ByVal pBox As PictureBox)
        pBox.Image = Nothing
    End Sub

    Public Sub drawPie(ByVal pBox As PictureBox)
        If nPiePoints = 0 Then Exit Sub

        Dim cKey, cString As String
        Dim bm As Bitmap, g As Graphics, br As LinearGradientBrush
        Dim i As Integer, p As Single, rctB As Rectangle
        Dim tX, tY, tSum As Single

        tX = 0 : tY = 0
        ' Slice angles are each value's share of this total; for data 1 and 3 the slices get 90
        ' and 270 degrees.
        tSum = 0 : For i = 1 To nPiePoints : tSum += pieData(i) : Next
        ' An all-zero pie would divide by zero, so nothing is drawn and the old image stays.
        If tSum <= 0 Then Exit Sub

        erasePie(pBox)

        bm = New Bitmap(pBox.Width, pBox.Height)
        g = Graphics.FromImage(bm)
        g.SmoothingMode = SmoothingMode.HighQuality

        ' The background is a diagonal gradient from the box's back color to a darker shade,
        ' filling the whole bitmap.
        br = New LinearGradientBrush(New Rectangle(0, 0, pBox.Width, pBox.Height), pBox.BackColor, getDarkColor(pBox.BackColor, 75), LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(br, New Rectangle(0, 0, pBox.Width, pBox.Height))
        br.Dispose()

        Dim j As Integer
        tX = 0 : tY = 0
        ' Eight hatched layers, each one pixel shorter, stack below the solid top face and show as
        ' a rim. tX is not reset between layers, but each layer adds exactly 360 degrees, so the
        ' slices line up.
        For j = 0 To 7
            rctB = New Rectangle(0, 0, bm.Width - 8, bm.Height - 5 - j)
            For i = 1 To nPiePoints
                p = pieData(i) / tSum
                tY = 360 * p
                Using hb As New HatchBrush(HatchStyle.Percent50, pieColor(i))
                    g.FillPie(hb, rctB, tX, tY)
                End Using
                tX += tY
            Next
        Next

        ' The solid top face is one pixel shorter than the last hatched layer, so the rim shows
        ' beneath it.
        rctB = New Rectangle(0, 0, bm.Width - 8, bm.Height - 5 - 8)
        tX = 0 : tY = 0
        For i = 1 To nPiePoints
            tY = 360 * pieData(i) / tSum

            ' The lookup key is the slice color as hex ARGB, so slices that share a color share
            ' one entry. Because the table is only cleared by initializePie, redrawing keeps the
            ' first text stored for each color.
            cKey = pieColor(i).ToArgb.ToString("x")
            If Not pieClickData.ContainsKey(cKey) Then
                ' The text is the slice key and its percentage to four decimals, for example "A :
                ' 25.0000%" for 1 of a total of 4.
                cString = pieKey(i) & " : " & FormatNumber(pieData(i) * 100 / tSum, 4, TriState.True, TriState.True, TriState.True) & "%"
                pieClickData.Add(cKey, cString)
            End If
            Using sb As New SolidBrush(pieColor(i))
                g.FillPie(sb, rctB, tX, tY)
            End Using
            tX += tY
        Next
        g.Dispose()
        pBox.Image = bm
    End Sub
    

    Public Sub PlotMultiLine(ByVal pBox As PictureBox, ByVal colsToPlot As ArrayList, dgv As DataGridView, dgvLabel As DataGridView)
        ' ">> Math*: STANDARD ROUTINE
        If dgv.Rows.Count - 1 <= 0 Then Exit Sub

        Dim r, ct As Integer
        Dim vals(dgv.Rows.Count - 1, colsToPlot.Count - 1) As Single, bot As PointF, pointN As PointF
        For r = 0 To dgv.Rows.Count - 1
            For ct = 0 To colsToPlot.Count - 1
                ' Each cell value is converted implicitly to Single, so non-numeric cells raise an
                ' error here.
                vals(r, ct) = dgv.Item(colsToPlot.Item(ct), r).Value
            Next
        Next
        Dim maxX, maxY As Integer
        maxX = vals.GetUpperBound(0)
        maxY = vals.GetUpperBound(1)
        ' maxY is the last plotted column index, so fewer than two selected columns also exits.
        If maxX <= 0 Or maxY <= 0 Then Exit Sub
        ' Shifts every column in place so that it starts at the first column's starting value.
        ' pointN receives the shifted minimum (X) and maximum (Y), which become the vertical
        ' range.
        NormalizeMultiLine(vals, bot, pointN)

        If pBox.Width < 100 Or pBox.Height < 50 Then
            MsgBox("The drawing area is too small; plase expand the window and try again", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim bm As New Bitmap(pBox.Width - 20, pBox.Height)
        Dim dScale As New drawScale()
        dScale.xMin = 0 : dScale.xMax = maxX
        dScale.yMin = pointN.X : dScale.yMax = pointN.Y
        dScale.calcXAxis(bm.Width) : dScale.calcYAxis(bm.Height)

        Dim g As Graphics = Graphics.FromImage(bm)
        g.SmoothingMode = SmoothingMode.HighQuality
        Dim scMult As Single = bm.Width / maxY


        ' The label grid is rebuilt with one row per series: the column header and that column's
        ' unshifted last-row value, shaded in the series color.
        dgvLabel.Columns.Clear()
        dgvLabel.Tag = ""
        dgvLabel.Columns.Add("Title", "")
        dgvLabel.Columns.Add("Value", "")

        'draw the Y-axis lines
        Dim i, h As Integer, p1, p2 As Pen
        ' Horizontal guide lines are drawn every 50 pixels from the top.
        For h = 50 To bm.Height Step 50
            p2 = New Pen(Color.LightGray)
            g.DrawLine(p2, 0, h, bm.Width, h)
            p2.Dispose()
        Next

        Dim prevX, curX, prevY, curY As Single
        Dim row As DataGridViewRow
        For i = 0 To maxY
            p1 = New Pen(getPieColor(i + 1))
            p1.Width = 2
            prevX = dScale.c + dScale.d * (0)
            prevY = dScale.a + dScale.b * vals(0, i)

            row = New DataGridViewRow()
            row.CreateCells(dgvLabel)
            row.Cells(0).Value = dgv.Columns.Item(colsToPlot.Item(i)).HeaderText
            row.Cells(1).Value = dgv.Item(colsToPlot.Item(i), dgv.RowCount - 1).value
            row.Cells(1).Style.BackColor = p1.Color
            dgvLabel.Rows.Add(row)

            ' Each series is drawn as connected segments from row 0 to the last row, with x as the
            ' row index.
            For h = 0 To maxX
                curX = dScale.c + dScale.d * (h)
                curY = dScale.a + dScale.b * vals(h, i)

                g.DrawLine(p1, prevX, prevY, curX, curY)
                prevX = curX
                prevY = curY
            Next
            p1.Dispose()
        Next

        pBox.Image = bm
        dgvLabel.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)

        g.Dispose()
    End Sub

    ''' <summary>
    ''' The array is a reference type, so the shifted values are visible to the caller even though
    ''' it is passed ByVal. actScale collects the raw minimum and maximum, and normScale collects
    ''' them after shifting.
    ''' </summary>
    Public Sub NormalizeMultiLine(ByVal mtrx(,) As Single, ByRef actScale As PointF, ByRef normScale As PointF)
        Dim j, k As Integer, delta As Single
        Dim maxX, maxY As Integer
        maxX = mtrx.GetUpperBound(0)
        maxY = mtrx.GetUpperBound(1)
        actScale.X = mtrx(0, 0)
        actScale.Y = mtrx(0, 0)
        normScale.X = mtrx(0, 0)
        normScale.Y = mtrx(0, 0)

        For j = 0 To maxY
            ' Offset that makes this column start at mtrx(0,0). Column 0 gets delta 0, so
            ' mtrx(0,0) never changes during the loop. If column 0 starts at 10 and column 1 at
            ' 25, column 1 is lowered by 15.
            delta = (mtrx(0, j) - mtrx(0, 0))
            For k = 0 To maxX
                If actScale.X > mtrx(k, j) Then
                    actScale.X = mtrx(k, j)
                End If
                If actScale.Y < mtrx(k, j) Then
                    actScale.Y = mtrx(k, j)
                End If
                mtrx(k, j) = mtrx(k, j) - delta
                If normScale.X > mtrx(k, j) Then
                    normScale.X = mtrx(k, j)
                End If
                If normScale.Y < mtrx(k, j) Then
                    normScale.Y = mtrx(k, j)
                End If
            Next
        Next
    End Sub

    Public Sub drawHistogram(ByVal pBox As PictureBox, ByVal nData As Integer, ByVal data() As Single, ByVal nBars As Integer, _
                             Optional ByVal xBorder As Integer = 0, _
                             Optional ByVal yBorder As Integer = 0)
        If nData = 0 Or nBars = 0 Then Exit Sub

        Dim arrSum() As Single
        Dim arrBarStart() As Single
        ' data is read 1-based, and data(1) and data(nData) are treated as the lowest and highest
        ' values, so data must be sorted ascending.
        Dim barWidth As Single = (data(nData) - data(1)) / nBars
        Dim scaleY, scaleX, minBar, maxBar As Single
        Dim bm As Bitmap
        Dim g As Graphics
        Dim i, j As Integer

        ' Identical first and last values would give zero-width bars, so a small width is used
        ' instead.
        If barWidth = 0 Then barWidth = 0.01
        ReDim arrBarStart(nBars + 1)
        ReDim arrSum(nBars)
        arrBarStart(1) = data(1) : arrSum(1) = 0
        For i = 2 To nBars
            arrBarStart(i) = arrBarStart(i - 1) + barWidth
            arrSum(i) = 0
        Next
        ' The last edge is set to the maximum itself rather than accumulated, so rounding drift
        ' cannot leave the largest value uncounted.
        arrBarStart(nBars + 1) = data(nData)


        ' Counts start out cumulative: arrSum(j) holds how many values are at or below the top
        ' edge of bar j, the start of bar j + 1. Example: data 1,2,3,4,5 with 4 bars gives width
        ' 1, top edges 2,3,4,5 and cumulative counts 2,3,4,5.
        For j = 1 To nBars
            For i = 1 To nData
                If data(i) <= arrBarStart(j + 1) Then
                    arrSum(j) += 1
                End If
            Next
        Next

        ' barWidth is reused here to total the per-bar counts.
        barWidth = 0
        For i = nBars To 1 Step -1
            ' Working from the top down turns the cumulative counts into per-bar counts before
            ' each lower value is changed. arrSum(0) is zero, so bar 1 keeps its count; the
            ' example 2,3,4,5 becomes 2,1,1,1.
            arrSum(i) = arrSum(i) - arrSum(i - 1)
            barWidth += arrSum(i)
        Next
        maxBar = arrSum(1) : minBar = arrSum(1)
        For i = 2 To nBars
            If arrSum(i) > maxBar Then maxBar = arrSum(i)
            If arrSum(i) < minBar Then minBar = arrSum(i)
        Next
        erasePie(pBox)
        '>> draw bars
        bm = New Bitmap(pBox.Width - xBorder, pBox.Height - yBorder)
        g = Graphics.FromImage(bm)
        g.SmoothingMode = SmoothingMode.HighQuality
        ' The world is scaled to nBars + 1 units wide and maxBar units tall, then flipped and
        ' moved down, so count 0 sits at the bottom edge and maxBar at the top. Bar i spans x from
        ' i to i + 1, which leaves the first unit column empty.
        scaleX = bm.Width / (nBars + 1)
        scaleY = (-1 * bm.Height) / maxBar
        g.ScaleTransform(scaleX, scaleY, MatrixOrder.Append)
        g.TranslateTransform(0.0F, bm.Height, MatrixOrder.Append)
        Dim rct As Rectangle
        Dim clr As Color
        Dim br As SolidBrush
        Dim ph As Pen

        For i = 1 To nBars
            rct = New Rectangle(i, 0, 1, arrSum(i))
            clr = Color.Red
            br = New SolidBrush(clr)
            ' A zero-width pen draws one pixel regardless of the scale transform, so outlines stay
            ' thin.
            ph = New Pen(Color.Yellow, 0)

            g.FillRectangle(br, rct)
            g.DrawRectangle(ph, rct)
            br.Dispose()
            ph.Dispose()
        Next

        ' The transform is cleared so the border is drawn in pixels around the whole bitmap.
        g.ResetTransform()
        g.DrawRectangle(Pens.Black, 0, 0, bm.Width - 1, bm.Height - 1)
        g.Dispose()
        pBox.Image = bm
    End Sub

    Public Sub drawText(ByVal pBox As PictureBox, ByVal strDraw As String, ByVal brsh As Brush, ByVal fnt As Font, ByVal x As Single, ByVal y As Single)
        ' A fresh transparent bitmap replaces any previous image, so earlier drawings are
        ' discarded.
        Dim bm As New Bitmap(pBox.Width, pBox.Height)
        Dim g As Graphics = Graphics.FromImage(bm)

        g.SmoothingMode = SmoothingMode.HighQuality
        g.DrawString(strDraw, fnt, brsh, x, y)
        pBox.Image = bm
        g.Dispose()
    End Sub

    Public Sub initializePlotData()
        ' Must be called before setPlotPoint, which adds to this list.
        arrPlotData = New ArrayList
    End Sub

    ''' <summary>
    ''' The y value comes before x in the parameter order.
    ''' </summary>
    Public Sub setPlotPoint(ByVal yData As Single, ByVal xData As Single, ByVal cColor As Color)
        Dim p As New plotPoint
        p.x = xData
        p.y = yData
        p.clr = cColor
        arrPlotData.Add(p)
    End Sub

    ''' <summary>
    ''' Starts a blank bitmap and recomputes the scale when a new image is requested, when the box
    ''' has no image, or when the scale has never been computed (a and b both zero). Otherwise it
    ''' copies the current image and keeps the scale, so new data overlays the old with the same
    ''' mapping.
    ''' </summary>
    Private Function setupPlot(ByVal pBox As PictureBox, ByVal dScale As drawScale, ByVal boolNewImage As Boolean, ByVal manualScale As Boolean) As Bitmap
        Dim bm As Bitmap
        If boolNewImage Then
            bm = New Bitmap(pBox.Width, pBox.Height)
            dScale.calcXAxis(bm.Width) : dScale.calcYAxis(bm.Height)
        Else
            If pBox.Image Is Nothing Then
                bm = New Bitmap(pBox.Width, pBox.Height)
                dScale.calcXAxis(bm.Width) : dScale.calcYAxis(bm.Height)
            Else
                If (dScale.a = 0 And dScale.b = 0) Then
                    bm = New Bitmap(pBox.Width, pBox.Height)
                    dScale.calcXAxis(bm.Width) : dScale.calcYAxis(bm.Height)
                Else
                    bm = New Bitmap(pBox.Image)
                End If

            End If
        End If
        Return bm
    End Function

    Private Function setupGraphics(ByVal bm As Bitmap) As Graphics
        Dim g As Graphics = Graphics.FromImage(bm)
        g.SmoothingMode = SmoothingMode.HighQuality
        Return g
    End Function


    Public Sub plotLine(ByVal pBox As PictureBox, ByVal dScale As drawScale, ByVal boolNewImage As Boolean, ByVal manualScale As Boolean)
        If arrPlotData Is Nothing Then Exit Sub
        If arrPlotData.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim pt As plotPoint, plt As Pen
        plt = New Pen(dScale.clr)
        plt.Width = 2

        Dim bm As Bitmap = setupPlot(pBox, dScale, boolNewImage, manualScale)
        Dim g As Graphics = setupGraphics(bm)
        pt = arrPlotData.Item(0)
        Dim sx, nx As Single, sy, ny As Single    ' scaled X and Y values
        sx = dScale.c + dScale.d * pt.x
        sy = dScale.a + dScale.b * pt.y

        ' Successive queued points are joined in insertion order, so at least two are needed for
        ' any line; with one point the image is still replaced.
        For i = 1 To arrPlotData.Count - 1
            pt = arrPlotData.Item(i)
            nx = dScale.c + dScale.d * pt.x
            ny = dScale.a + dScale.b * pt.y
            g.DrawLine(plt, sx, sy, nx, ny)
            sx = nx : sy = ny
        Next
        plt.Dispose()

        pBox.Image = bm
        g.Dispose()
    End Sub

    Public Sub plotPoints(ByVal pBox As PictureBox, ByVal dScale As drawScale, ByVal boolNewImage As Boolean, ByVal manualScale As Boolean)
        If arrPlotData Is Nothing Then Exit Sub
        If arrPlotData.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim pt As plotPoint, plt As Pen, clr As Color, brsh As SolidBrush
        brsh = New SolidBrush(Color.Blue)
        plt = New Pen(Color.AliceBlue)
        plt.Width = 2

        Dim bm As Bitmap = setupPlot(pBox, dScale, boolNewImage, manualScale)
        Dim g As Graphics = setupGraphics(bm)
        Dim sx, sy As Single                      ' scaled X and Y values

        For i = 0 To arrPlotData.Count - 1
            pt = arrPlotData.Item(i)
            sx = dScale.c + dScale.d * pt.x
            sy = dScale.a + dScale.b * pt.y
            clr = pt.clr

            plt.Color = Color.Yellow
            plt.Color = clr
            ' Each point is a 6-pixel circle centered on its scaled position, outlined and filled
            ' in that point's own color.
            g.DrawEllipse(plt, sx - 3, sy - 3, 6, 6)
            brsh.Color = clr
            g.FillEllipse(brsh, sx - 3, sy - 3, 6, 6)
        Next
        brsh.Dispose()
        plt.Dispose()

        pBox.Image = bm
        g.Dispose()
    End Sub

    Private m_Rnd As New Random

    Public Function randomColor() As System.Drawing.Color
        ' Random.Next excludes its upper bound, so each channel ranges from 0 to 254, and alpha is
        ' fully opaque.
        Return Color.FromArgb(255, m_Rnd.Next(0, 255), m_Rnd.Next(0, 255), m_Rnd.Next(0, 255))
    End Function

    Public Sub drawLineGraph(ByVal pBox As PictureBox, ByVal clr As Color, ByVal yValues() As Single, ByVal dScale As drawScale, ByVal iStart As Integer, ByVal iEnd As Integer, ByVal boolNewImage As Boolean, Optional ByVal xBorder As Integer = 0, Optional ByVal yBorder As Integer = 0, Optional ByVal penWidth As Integer = 2)

        ' ">> Math*: STANDARD ROUTINE
        Dim x As Integer, xCur, yCur, xPrev, yPrev, delX As Single
        Dim bm As Bitmap
        Dim g As Graphics, plt As Pen
        If yValues.Length = 0 Then Exit Sub
        plt = New Pen(clr)
        plt.Width = penWidth

        ' A new image fixes the x range to iStart..iEnd; the caller must already have set yMin and
        ' yMax. Otherwise the line is drawn over a copy of the existing image with the existing
        ' scale, so pBox.Image must be set.
        If boolNewImage Then
            bm = New Bitmap(pBox.Width - xBorder, pBox.Height - yBorder)
            dScale.xMax = iEnd
            dScale.xMin = iStart
            dScale.calcXAxis(bm.Width) : dScale.calcYAxis(bm.Height)
        Else
            bm = New Bitmap(pBox.Image)
        End If
        g = Graphics.FromImage(bm)
        g.SmoothingMode = SmoothingMode.HighQuality

        If boolNewImage Then
            'draw the Y-axis lines
            Dim j As Integer, p2 As Pen
            p2 = New Pen(Color.DarkGray, 1)
            p2.DashStyle = Drawing2D.DashStyle.Dash
            For j = 20 To bm.Height Step 20
                g.DrawLine(p2, 0, j, bm.Width, j)
            Next
            p2.Dispose()
        End If

        delX = bm.Width / (iEnd - iStart + 1)
        xPrev = dScale.c + dScale.d * iStart
        ' yValues must cover iStart through iEnd. For iStart 0, iEnd 9 and width 200, d is about
        ' 22.2, so index 9 lands on x = 200.
        yPrev = dScale.a + dScale.b * yValues(iStart)
        For x = iStart + 1 To iEnd
            xCur = dScale.c + dScale.d * x
            yCur = dScale.a + dScale.b * yValues(x)
            g.DrawLine(plt, xPrev, yPrev, xCur, yCur)
            xPrev = xCur
            yPrev = yCur
        Next
        plt.Dispose()

        pBox.Image = bm
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Converts a pixel (x, y) in an h by w area to a label. y counts down from the top, so with
    ''' top 100, bottom 0, h 200 and y 50 the value is 75. Unparsable y bounds become 0.
    ''' </summary>
    Public Function showPointDate(ByVal x As Single, ByVal y As Single, ByVal h As Integer, ByVal w As Integer, ByVal txtYTop As String, ByVal txtYBot As String, ByVal txtXLeft As String, ByVal txtXRight As String) As String
        Dim ys As Single, yHigh As Single, yLow As Single

        Single.TryParse(txtYTop, yHigh)
        Single.TryParse(txtYBot, yLow)

        ys = yHigh - (yHigh - yLow) * y / h
        Dim xt As Integer
        If (IsDate(txtXRight)) Then
            If (IsDate(txtXLeft)) Then
                ' The day span is scaled by x / w and rounded to a whole day on assignment; with
                ' labels 30 days apart, w 300 and x 150, the result is the left date plus 15 days.
                xt = DateDiff(DateInterval.Day, myCDate(txtXLeft, serverCultureInfo), myCDate(txtXRight, serverCultureInfo))
                xt = xt * x / w
                Return (DateAdd(DateInterval.Day, xt, myCDate(txtXLeft, serverCultureInfo))).ToShortDateString & ": " & _
                    FormatNumber(ys, 4)
            End If
        ElseIf IsNumeric(txtXRight) Then
            If IsNumeric(txtXLeft) Then
                Return showPointXY(x, y, h, w, txtYTop, txtYBot, txtXLeft, txtXRight)
            End If
        End If
        ' Reached when the right label is a date but the left is not, or when the labels are
        ' neither dates nor numbers.
        Return ""
    End Function

    Public Function showPointXY(ByVal x As Single, ByVal y As Single, ByVal h As Integer, ByVal w As Integer, ByVal txtYTop As String, ByVal txtYBot As String, ByVal txtXLeft As String, ByVal txtXRight As String) As String
        Dim yHigh, yLow, xHigh, xLow As Single
        Single.TryParse(txtYTop, yHigh)
        Single.TryParse(txtYBot, yLow)
        ' yHigh and xHigh are reused to hold the converted positions. For left 10, right 20, w 200
        ' and x 50, the x value is 12.5.
        yHigh = yHigh - (yHigh - yLow) * y / h
        Single.TryParse(txtXLeft, xLow)
        Single.TryParse(txtXRight, xHigh)
        xHigh = xLow + (xHigh - xLow) * x / w
        Return "X=" & FormatNumber(xHigh, 4) & ", Y=" & FormatNumber(yHigh, 4)
    End Function 
End Class

''' <summary>
''' Holds a linear data-to-pixel mapping: x pixel = c + d*x and y pixel = a + b*y. The calc methods
''' derive the coefficients from the min/max fields and the bitmap size. For yMin 0, yMax 10 and
''' height 200, b is -20 and a is 200, so 10 maps to the top row and 0 to the bottom.
''' </summary>
Public Class drawScale
    Public yMin, yMax, a, b As Single
    Public xMin, xMax, c, d As Single
    Public clr As Color

    Public Sub calcYAxis(ByVal hgt As Single)
        'Calculate the y intercept from the max value known as the offset
        If yMax <= yMin Then
            yMax = yMin + 0.01
        End If
        ' b is negative, so larger values move up the bitmap.
        b = hgt / (yMin - yMax)
        a = (-b * yMax)
    End Sub

    Public Sub calcXAxis(ByVal wdth As Single)
        'Calculate the x intercept from the max value known as the offset
        If xMax <= xMin Then
            xMax = xMin + 0.01
        End If
        d = wdth / (xMax - xMin)
        ' c places xMin at pixel 0, and xMax then lands at wdth.
        c = (-d * xMin)
    End Sub
End Class
