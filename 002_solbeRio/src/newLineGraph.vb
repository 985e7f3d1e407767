' Renders line charts into an off-screen bitmap and hands it to a PictureBox, using key and value
' arrays that the class holds between calls. Data is loaded first, either through initOneLine and
' setValue or through setValues reading a DataGridView; colours, titles, dot style, line width and
' the compare flag are set through the setters. Then drawOneLineGradient, DrawOneLine or
' DrawTwoLine reads those arrays, finds the value range, sizes the margins from measured label
' text, maps values to pixels and draws. The margin, range and bitmap fields are rewritten by each
' draw call, so they carry over to the next chart. DrawOneLine and DrawTwoLine can also rebuild a
' DataGridView listing every plotted key and value.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting

Public Class newLineGraph
    ''' <summary>
    ''' Pixel margins around the plot area. LeftMargin is recomputed by every draw call, RightMargin
    ''' only by DrawTwoLine, and BaseMargin can only grow, so a chart with long keys leaves a wider
    ''' base strip for later charts.
    ''' </summary>
    Dim LeftMargin As Integer = 35
    Dim RightMargin As Integer = 15
    Dim BaseMargin As Integer = 35
    Dim TopMargin As Integer = 10
    ''' <summary>
    ''' Height and width in pixels of the plot area inside the margins; both are recomputed by each
    ''' draw call.
    ''' </summary>
    Dim VertLineLength As Integer
    Dim BaseLineLength As Integer
    Dim g As Graphics
    Dim bmap As Bitmap
    ''' <summary>
    ''' Parallel arrays indexed from 0 to nPoints inclusive, because ReDim with nPoints allocates
    ''' nPoints + 1 elements.
    ''' </summary>
    Dim Keys() As String
    Dim val1() As Single
    Dim val2() As Single
    ''' <summary>
    ''' Pixel x position of each index, filled by the draw methods and shared by the dots, segments
    ''' and key labels.
    ''' </summary>
    Dim pointX() As Single
    ''' <summary>
    ''' Highest valid index, not the number of points.
    ''' </summary>
    Dim nPoints As Integer
    ''' <summary>
    ''' Value range of a series, with the minimum stored in X and the maximum in Y rather than a
    ''' coordinate pair; the one-line draw methods return minMax1.
    ''' </summary>
    Dim minMax1 As PointF
    Dim minMax2 As PointF
    Dim backColor As Color
    Dim color1 As Color
    Dim color2 As Color
    Dim colTitle1 As String
    Dim colTitle2 As String
    ''' <summary>
    ''' Used both as the line pen width and as the diameter of the dot drawn at each point.
    ''' </summary>
    Dim penWidth As Integer
    Dim drawDots As Boolean
    Dim boolCompare As Boolean
    ''' <summary>
    ''' Sets only the first title, so a second title from an earlier call stays in place.
    ''' </summary>
    Public Sub setColumnTitles(ByVal title1 As String)
        colTitle1 = title1
    End Sub
    Public Sub setColumnTitles(ByVal title1 As String, ByVal title2 As String)
        colTitle1 = title1
        colTitle2 = title2
        ' Keeps the two grid column names distinct, for example "Price" and "Price" become "Price"
        ' and "Price_2".
        If colTitle1 = colTitle2 Then
            colTitle2 = colTitle1 & "_2"
        End If
    End Sub
    ''' <summary>
    ''' backColor fills the plot area and, when dots are off, is also the dot outline colour.
    ''' </summary>
    Public Sub setColors(ByVal bkClr As Color, ByVal lineColor As Color)
        backColor = bkClr
        color1 = lineColor
    End Sub
    Public Sub setColors(ByVal bkClr As Color, ByVal lineColor1 As Color, ByVal lineColor2 As Color)
        backColor = bkClr
        color1 = lineColor1
        color2 = lineColor2
    End Sub
    ''' <summary>
    ''' Allocates nPts + 1 slots for keys and the first series only, so the two-line drawing cannot
    ''' be used after this call alone.
    ''' </summary>
    Public Sub initOneLine(ByVal nPts As Integer)
        nPoints = nPts
        ReDim Keys(nPoints)
        ReDim val1(nPoints)
    End Sub
    Public Sub setValue(ByVal i As Integer, ByVal key As String, ByVal x As Single)
        ' Writes above nPoints are silently ignored.
        If i > nPoints Then
            Exit Sub
        End If
        Keys(i) = key
        val1(i) = x
    End Sub
    Public Sub setValues(ByVal dgv As DataGridView, ByVal keyCol As Integer, ByVal col1 As Integer)
        ' One point per grid row, so indices run from 0 to Rows.Count - 1.
        nPoints = dgv.Rows.Count - 1
        ReDim Keys(nPoints)
        ReDim val1(nPoints)
        For i As Integer = 0 To nPoints
            Keys(i) = dgv.Item(keyCol, i).Value
            val1(i) = myToSingle(dgv.Item(col1, i).Value)
        Next
    End Sub
    Public Sub setValues(ByVal dgv As DataGridView, ByVal keyCol As Integer, ByVal col1 As Integer, ByVal col2 As Integer)
        nPoints = dgv.Rows.Count - 1
        ReDim Keys(nPoints)
        ReDim val1(nPoints)
        ReDim val2(nPoints)
        ' compareLines must already be set here, because the conversion happens at load time. Each
        ' series becomes its relative change from its first row, (v - first) / first: with a first
        ' value of 50, a row of 60 is stored as 0.2.
        If boolCompare Then
            Dim x1 As Single = myToSingle(dgv.Item(col1, 0).Value)
            Dim x2 As Single = myToSingle(dgv.Item(col2, 0).Value)
            For i As Integer = 0 To nPoints
                Keys(i) = dgv.Item(keyCol, i).Value
                ' When a series starts at zero, its values are skipped and stay at the zero that
                ' ReDim gave them.
                If Not x1 = 0 Then
                    val1(i) = (myToSingle(dgv.Item(col1, i).Value) - x1) / x1
                End If
                If Not x2 = 0 Then
                    val2(i) = (myToSingle(dgv.Item(col2, i).Value) - x2) / x2
                End If
            Next
        Else
            For i As Integer = 0 To nPoints
                Keys(i) = dgv.Item(keyCol, i).Value
                val1(i) = myToSingle(dgv.Item(col1, i).Value)
                val2(i) = myToSingle(dgv.Item(col2, i).Value)
            Next
        End If
    End Sub
    Public WriteOnly Property showDots As Boolean
        Set(ByVal value As Boolean)
            drawDots = value
        End Set
    End Property
    Public WriteOnly Property compareLines As Boolean
        Set(ByVal value As Boolean)
            boolCompare = value
        End Set
    End Property
    Public WriteOnly Property lineWidth As Integer
        Set(ByVal value As Integer)
            penWidth = value
        End Set
    End Property
    ''' <summary>
    ''' Draws one segment whose colour runs from color1 at point1 to color2 at point2. TileFlipX
    ''' mirrors the gradient beyond the span between the points, and round caps smooth the joins
    ''' between segments.
    ''' </summary>
    Private Sub DrawGradientLine(ByVal gr As Graphics, ByVal point1 As Point, ByVal point2 As Point, ByVal color1 As Color, ByVal color2 As Color, ByVal line_width As Single)
        ' Create the pen.
        Dim lg_brush As New LinearGradientBrush(point1, point2, color1, color2)
        lg_brush.WrapMode = WrapMode.TileFlipX
        Dim gradient_pen As New Pen(lg_brush, line_width)
        gradient_pen.StartCap = LineCap.Round
        gradient_pen.EndCap = LineCap.Round
        ' Draw the line.
        gr.DrawLine(gradient_pen, point1, point2)
        ' Release resources.
        gradient_pen.Dispose()
        lg_brush.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the first series over the index range iStart to iEnd only, on a vertically shaded
    ''' background with no frame or grid lines. The line and dots use clr2, and the area under each
    ''' segment is filled with a path gradient from clr1 to clr2. iEnd must be greater than iStart,
    ''' since the x spacing divides by their difference. Returns the range of the drawn slice.
    ''' </summary>
    Public Function drawOneLineGradient(ByVal pbLineChart As PictureBox, ByVal decPlaces As Integer, ByVal iStart As Integer, ByVal iEnd As Integer, clr1 As Color, clr2 As Color) As PointF

        ' The bitmap is created to match the PictureBox's graphics resolution; that temporary
        ' Graphics is released at once and all drawing goes through g on the bitmap.
        Using pbGraphics As Graphics = pbLineChart.CreateGraphics
            bmap = New Bitmap(pbLineChart.Width, pbLineChart.Height, pbGraphics)
        End Using
        g = Graphics.FromImage(bmap)

        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        Dim m, yOffset1 As Single
        Dim yStep, yLabel, minX, maxX As Single
        Dim slope As Single
        Dim i, iDiv, iStep1 As Integer
        Dim labelsFit As Single
        Dim pthGrBrush As System.Drawing.Drawing2D.PathGradientBrush

        Dim font As New System.Drawing.Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)

        'Determine min and max values to be plotted
        minMax1.X = val1(iStart)
        minMax1.Y = val1(iStart)
        For i = iStart To iEnd
            If val1(i) < minMax1.X Then
                minMax1.X = val1(i)
            End If
            If val1(i) > minMax1.Y Then
                minMax1.Y = val1(i)
            End If
        Next

        ' A flat series has no range, which would make slope and yStep divide by zero; lowering
        ' the minimum by 1 avoids that, so values all equal to 5 are plotted on a range of 4 to 5.
        If minMax1.Y <= minMax1.X Then
            minMax1.X = minMax1.Y - 1
        End If

        'Get the Left Margin as well as the Base Margin size
        Dim strSize As SizeF
        Dim labelHeight As Integer
        ' The maximum's label sets both the label height and LeftMargin, which is the label width
        ' plus 10 pixels of padding.
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font)
        labelHeight = strSize.Height
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font)
        LeftMargin = strSize.Width + 10

        'Define the line area bounds so that they make sense
        BaseLineLength = pbLineChart.Width - (LeftMargin + RightMargin)

        Dim strFormat As StringFormat
        ' Keys are drawn vertically under the base line. For this layout the code takes the
        ' measured Height as the label's length down the page and the Width as its thickness
        ' across it.
        strFormat = New StringFormat(StringFormatFlags.DirectionVertical)
        Dim w As Single, baseMarginNew As Integer
        baseMarginNew = BaseMargin
        Dim iLabels1, iLabels2, deltaY As Integer
        For i = iStart To iEnd
            strSize = g.MeasureString(Keys(i), font, pbLineChart.Height, strFormat)
            w = strSize.Height
            If w > baseMarginNew Then
                baseMarginNew = w
            End If
        Next
        ' Adds 2 pixels of padding when the longest key needs more room than the current base
        ' margin.
        If BaseMargin < baseMarginNew Then
            BaseMargin = baseMarginNew + 2
        End If


        strSize = g.MeasureString(Keys(iStart), font, pbLineChart.Height, strFormat)
        ' The thickness of the first key label is used below to space the key labels so that they
        ' do not overlap.
        iLabels1 = strSize.Width

        ' Computed only after BaseMargin is final, because the plot height depends on it.
        VertLineLength = pbLineChart.Height - (BaseMargin + TopMargin)

        ' Inset by one pixel from the margins.
        Dim rect As Rectangle = New Rectangle(LeftMargin + 1, TopMargin + 1, BaseLineLength - 1, VertLineLength - 1)
        ' The shading runs from getDarkColor(backColor, 255) at the top to backColor at the
        ' bottom.
        Dim linGrBrush As LinearGradientBrush = New Drawing2D.LinearGradientBrush(rect, getDarkColor(backColor, 255), backColor, LinearGradientMode.Vertical)

        'Draw the background using a vertical gradient
        g.Clear(getDarkColor(backColor, 255))
        g.FillRectangle(linGrBrush, rect)

        'Draw in the Y axis
        labelsFit = VertLineLength / labelHeight
        iDiv = labelsFit / 4
        Dim penLine As New Pen(Color.DarkGray, 1)
        Dim labelBrush = New SolidBrush(Color.Black)

        penLine.DashStyle = Drawing2D.DashStyle.Dash
        Dim deltaPix As Single = VertLineLength / iDiv
        ' yStep is the value step per division and yLabel is the running label value. For a range of
        ' 0 to 100 with iDiv 4 the inner labels read 25, 50 and 75. The two ends are labelled
        ' separately below.
        yStep = (minMax1.Y - minMax1.X) / iDiv
        yLabel = yStep

        strSize = g.MeasureString(FormatNumber(minMax1.X, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        ' Each value label is right-aligned 5 pixels left of the axis by subtracting its measured
        ' width. It is lifted by half a label height so it is centred on its level.
        g.DrawString(FormatNumber(minMax1.X, decPlaces), font, labelBrush, LeftMargin - w - 5, pbLineChart.Height - BaseMargin - labelHeight / 2)
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        g.DrawString(FormatNumber(minMax1.Y, decPlaces), font, labelBrush, LeftMargin - w - 5, TopMargin - labelHeight / 2)

        yLabel = minMax1.X + yStep
        ' Only the inner divisions are labelled here. Division i sits i * deltaPix pixels above
        ' the base line.
        For i = 1 To iDiv - 1
            strSize = g.MeasureString(FormatNumber(yLabel, decPlaces), font, pbLineChart.Height)
            w = strSize.Width
            g.DrawString(FormatNumber(yLabel, decPlaces), font, labelBrush, LeftMargin - w - 5, pbLineChart.Height - BaseMargin - i * deltaPix - labelHeight / 2)
            yLabel += yStep
        Next

        ' Sized for the whole series, but only the iStart to iEnd entries are filled.
        ReDim pointX(nPoints)
        Dim deltaPixX As Single
        ' Spreads the slice across the full plot width, so iStart sits at LeftMargin and iEnd at
        ' the right edge. With a width of 400 and indices 0 to 10, the points are 40 pixels apart.
        deltaPixX = (BaseLineLength / (iEnd - iStart))
        pointX(iStart) = LeftMargin
        For i = iStart + 1 To iEnd
            pointX(i) = pointX(i - 1) + deltaPixX
        Next

        'Calculate which label is our labelDistance point
        slope = BaseLineLength / iLabels1
        ' Labels every iStep1-th key, always skipping at least one. With labels 14 pixels thick
        ' and points 40 apart, CInt(0.35) is 0 and every 2nd key is labelled; with points 5 apart,
        ' CInt(2.8) is 3 and every 5th key is labelled.
        iStep1 = 2 + CInt(iLabels1 / deltaPixX)
        For i = iStart To iEnd Step iStep1
            ' Each key starts 2 pixels below the base line, directly under its point.
            g.DrawString(Keys(i), font, labelBrush, pointX(i), pbLineChart.Height - BaseMargin + 2, strFormat)
        Next

        ' The width given here is replaced by penWidth on the next line.
        Dim penLine1 As Pen = New Pen(clr2, 5)
        penLine1.Width = penWidth
        Dim penDot1 As Pen
        ' Dots are always filled. showDots only decides whether the outline is 1 pixel wide or as
        ' wide as the line.
        If Not drawDots Then
            penDot1 = New Pen(clr2)
            penDot1.Width = 1
        Else
            penDot1 = New Pen(clr2)
            penDot1.Width = penWidth
        End If
        Dim brush1 As System.Drawing.Brush
        brush1 = New SolidBrush(clr2)

        ' slope is negative so that larger values sit higher: y = TopMargin + slope * (v - max).
        ' With TopMargin 10, VertLineLength 200 and a range of 0 to 100, slope is -2 and yOffset1 is
        ' 210, so 100 maps to 10, 0 maps to 210 and 25 maps to 160.
        slope = VertLineLength / (minMax1.X - minMax1.Y)
        yOffset1 = TopMargin - slope * minMax1.Y

        ' The four corners of the area under one segment, in order: base left, line left, line
        ' right, base right. Keeping this order makes the quadrilateral a simple outline rather
        ' than a crossed one.
        Dim points(3) As Point
        Dim colors() As Color = {clr1, clr2}

        ' Starts one past iStart because each pass draws the segment from i - 1 to i; as a result,
        ' only the first point of the slice gets no dot.
        For i = iStart + 1 To iEnd
            ' The dot is centred on the point by offsetting it by half its diameter.
            g.DrawEllipse(penDot1, pointX(i) - penLine1.Width / 2, yOffset1 + slope * val1(i) - penLine1.Width / 2, penLine1.Width, penLine1.Width)
            g.FillEllipse(brush1, pointX(i) - penLine1.Width / 2, yOffset1 + slope * val1(i) - penLine1.Width / 2, penLine1.Width, penLine1.Width)
            g.DrawLine(penLine1, pointX(i - 1), yOffset1 + slope * val1(i - 1), pointX(i), yOffset1 + slope * val1(i))

            points(0).X = pointX(i - 1)
            ' The filled area reaches from the line down to 2 pixels below the base line.
            points(0).Y = pbLineChart.Height - BaseMargin + 2
            points(1).X = pointX(i - 1)
            points(1).Y = yOffset1 + slope * val1(i - 1)
            points(3).X = pointX(i)
            points(3).Y = pbLineChart.Height - BaseMargin + 2
            points(2).X = pointX(i)
            points(2).Y = yOffset1 + slope * val1(i)

            ' A new brush is built for each segment, because its shape depends on that segment's
            ' corners, and it is disposed at the end of the same pass.
            pthGrBrush = New PathGradientBrush(points)
            pthGrBrush.CenterColor = clr1
            pthGrBrush.SurroundColors = colors
            g.FillPolygon(pthGrBrush, points)
            pthGrBrush.Dispose()
        Next
        ' The PictureBox shows the finished bitmap only after all drawing is done. g is then
        ' released, while the bitmap stays with the PictureBox.
        pbLineChart.Image = bmap
        g.Dispose()

        Return minMax1
    End Function
    ''' <summary>
    ''' Draws the whole first series, from 0 to nPoints, inside a gray frame on a light yellow
    ''' surround. It adds dashed grid lines at each value division and at each labelled key. nPoints
    ''' must be at least 1, since the x spacing divides by it. When boolGrid is set, grdLabels is
    ''' rebuilt with one row per point. Returns the range of the series.
    ''' </summary>
    Public Function DrawOneLine(ByVal pbLineChart As PictureBox, ByVal grdLabels As DataGridView, ByVal decPlaces As Integer, ByVal boolGrid As Boolean) As PointF

        Using pbGraphics As Graphics = pbLineChart.CreateGraphics
            bmap = New Bitmap(pbLineChart.Width, pbLineChart.Height, pbGraphics)
        End Using
        g = Graphics.FromImage(bmap)

        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.Clear(Color.LightYellow)

        Dim m, yOffset1 As Single
        Dim yStep, yLabel, minX, maxX As Single
        Dim slope As Single
        Dim i, iDiv, iLabels1, iSpacingDotsX, deltaY As Integer
        Dim labelsFit As Single
        Dim strVals() As String

        Dim font As New System.Drawing.Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)

        'Determine min and max values to be plotted
        minMax1.X = val1(0)
        minMax1.Y = val1(0)
        For i = 1 To nPoints
            If val1(i) < minMax1.X Then
                minMax1.X = val1(i)
            End If
            If val1(i) > minMax1.Y Then
                minMax1.Y = val1(i)
            End If
        Next

        ' Widens a flat range by 1 downward so the later divisions by the range are never by zero.
        If minMax1.Y <= minMax1.X Then
            minMax1.X = minMax1.Y - 1
        End If

        'Get the Left Margin as well as the Base Margin size
        Dim strSize As SizeF
        Dim labelHeight As Integer
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font)
        labelHeight = strSize.Height
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font)
        LeftMargin = strSize.Width + 10

        'Define the line area bounds so that they make sense
        BaseLineLength = pbLineChart.Width - (LeftMargin + RightMargin)

        Dim strFormat As StringFormat
        strFormat = New StringFormat(StringFormatFlags.DirectionVertical)
        Dim w As Single, baseMarginNew As Integer
        baseMarginNew = BaseMargin
        ' Uses every key, not a slice, to find the base margin needed.
        For i = 0 To nPoints
            strSize = g.MeasureString(Keys(i), font, pbLineChart.Height, strFormat)
            w = strSize.Height
            If w > baseMarginNew Then
                baseMarginNew = w
            End If
        Next
        If BaseMargin < baseMarginNew Then
            BaseMargin = baseMarginNew + 2
        End If

        'Draw in an x axis
        strSize = g.MeasureString(Keys(0), font, pbLineChart.Height, strFormat)
        iLabels1 = strSize.Width
        ' Draws the frame. The bottom and top lines start 5 pixels left of the axis, so they also
        ' act as end ticks.
        Dim p1 As Pen = New Pen(Color.Gray, 2)
        g.DrawLine(p1, LeftMargin, pbLineChart.Height - BaseMargin, LeftMargin, TopMargin)

        g.DrawLine(p1, LeftMargin - 5, pbLineChart.Height - BaseMargin, pbLineChart.Width - RightMargin, pbLineChart.Height - BaseMargin)
        g.DrawLine(p1, LeftMargin - 5, TopMargin, pbLineChart.Width - RightMargin, TopMargin)
        g.DrawLine(p1, pbLineChart.Width - RightMargin, pbLineChart.Height - BaseMargin, pbLineChart.Width - RightMargin, TopMargin)

        VertLineLength = pbLineChart.Height - (BaseMargin + TopMargin)
        Dim rect As Rectangle = New Rectangle(LeftMargin + 1, TopMargin + 1, BaseLineLength - 1, VertLineLength - 1)
        Dim brush As System.Drawing.Brush
        brush = New SolidBrush(backColor)
        ' Filled inside the inset rectangle so the frame lines stay visible around it.
        g.FillRectangle(brush, rect)

        'Draw in the Y axis
        labelsFit = VertLineLength / labelHeight
        iDiv = labelsFit / 4
        Dim penLine As New Pen(Color.DarkGray, 1)
        Dim labelBrush = New SolidBrush(Color.Black)

        penLine.DashStyle = Drawing2D.DashStyle.Dash
        Dim deltaPix As Single = VertLineLength / iDiv
        ' yStep is the value step per division and yLabel is the running label value. For 0 to 100
        ' with iDiv 4 the inner labels read 25, 50 and 75.
        yStep = (minMax1.Y - minMax1.X) / iDiv
        yLabel = yStep

        strSize = g.MeasureString(FormatNumber(minMax1.X, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        g.DrawString(FormatNumber(minMax1.X, decPlaces), font, labelBrush, LeftMargin - w - 5, pbLineChart.Height - BaseMargin - labelHeight / 2)
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        g.DrawString(FormatNumber(minMax1.Y, decPlaces), font, labelBrush, LeftMargin - w - 5, TopMargin - labelHeight / 2)

        yLabel = minMax1.X + yStep
        For i = 1 To iDiv - 1
            ' A short tick left of the axis and a dashed grid line across the plot, both at the
            ' division's height.
            g.DrawLine(Pens.Black, LeftMargin - 5, pbLineChart.Height - BaseMargin - i * deltaPix, LeftMargin, pbLineChart.Height - BaseMargin - i * deltaPix)
            g.DrawLine(penLine, LeftMargin + 1, pbLineChart.Height - BaseMargin - i * deltaPix, pbLineChart.Width - RightMargin, pbLineChart.Height - BaseMargin - i * deltaPix)
            strSize = g.MeasureString(FormatNumber(yLabel, decPlaces), font, pbLineChart.Height)
            w = strSize.Width
            g.DrawString(FormatNumber(yLabel, decPlaces), font, labelBrush, LeftMargin - w - 5, pbLineChart.Height - BaseMargin - i * deltaPix - labelHeight / 2)
            yLabel += yStep
        Next

        ReDim pointX(nPoints)
        Dim deltaPixX As Single
        ' Spreads all points over the full width: 10 intervals on a 400-pixel width gives 40
        ' pixels each.
        deltaPixX = (BaseLineLength / nPoints)
        pointX(0) = LeftMargin
        For i = 1 To nPoints
            pointX(i) = pointX(i - 1) + deltaPixX
        Next

        'Calculate which label is our labelDistance point
        slope = BaseLineLength / iLabels1
        ' Same spacing rule as the gradient chart, but starting at index 0 so the first key is
        ' always labelled.
        iSpacingDotsX = 2 + CInt(iLabels1 / deltaPixX)
        For i = 0 To nPoints Step iSpacingDotsX
            ' A dashed vertical grid line marks each labelled key.
            g.DrawLine(penLine, pointX(i), pbLineChart.Height - BaseMargin, pointX(i), TopMargin)
            g.DrawString(Keys(i), font, labelBrush, pointX(i), pbLineChart.Height - BaseMargin + 2, strFormat)
        Next

        Dim penLine1 As Pen = New Pen(color1)
        penLine1.Width = penWidth
        Dim penDot1 As Pen
        If Not drawDots Then
            ' With dots off, the outline takes the background colour.
            penDot1 = New Pen(backColor)
            penDot1.Width = 1
        Else
            penDot1 = New Pen(color1)
            penDot1.Width = penWidth
        End If
        Dim brush1 As System.Drawing.Brush
        brush1 = New SolidBrush(color1)

        slope = VertLineLength / (minMax1.X - minMax1.Y)
        yOffset1 = TopMargin - slope * minMax1.Y

        ReDim strVals(1)
        If boolGrid Then
            ' Columns are rebuilt on every call. The value column's header is painted in the line
            ' colour so it acts as a legend; header visual styles are turned off so that colour is
            ' shown.
            grdLabels.Columns.Clear()
            grdLabels.Columns.Add("Key", "")
            grdLabels.Columns.Add(colTitle1, colTitle1)
            grdLabels.EnableHeadersVisualStyles = False
            grdLabels.Columns(1).HeaderCell.Style.BackColor = color1
            ' The first row is added before the loop, because the loop starts at index 1.
            strVals(0) = Keys(0)
            strVals(1) = FormatNumber(val1(0), decPlaces)
            grdLabels.Rows.Add(strVals)
        End If

        For i = 1 To nPoints
            g.DrawEllipse(penDot1, pointX(i) - penLine1.Width / 2, yOffset1 + slope * val1(i) - penLine1.Width / 2, penLine1.Width, penLine1.Width)
            g.FillEllipse(brush1, pointX(i) - penLine1.Width / 2, yOffset1 + slope * val1(i) - penLine1.Width / 2, penLine1.Width, penLine1.Width)
            g.DrawLine(penLine1, pointX(i - 1), yOffset1 + slope * val1(i - 1), pointX(i), yOffset1 + slope * val1(i))
            If boolGrid Then
                strVals(0) = Keys(i)
                strVals(1) = FormatNumber(val1(i), decPlaces)
                grdLabels.Rows.Add(strVals)
            End If
        Next
        pbLineChart.Image = bmap
        g.Dispose()

        Return minMax1
    End Function
    ''' <summary>
    ''' Draws both series over a shared x axis, with the first series scaled to the left axis and
    ''' the second to its own right axis. val2 must have been filled by the four-column setValues.
    ''' RightMargin is sized here and keeps that value for later DrawOneLine calls. grdLabels is
    ''' always rebuilt, with a key column and one column per series.
    ''' </summary>
    Public Sub DrawTwoLine(ByVal pbLineChart As PictureBox, ByVal grdLabels As DataGridView, ByVal decPlaces As Integer)

        Using pbGraphics As Graphics = pbLineChart.CreateGraphics
            bmap = New Bitmap(pbLineChart.Width, pbLineChart.Height, pbGraphics)
        End Using
        g = Graphics.FromImage(bmap)

        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        g.Clear(Color.LightYellow)

        Dim m, yOffset1, yOffset2 As Single
        Dim yStep, yLabel, yStep2, yLabel2, minX, maxX As Single
        Dim slope1, slope2 As Single
        Dim i, iDiv, iLabels1, iSpacingDotsX As Integer
        Dim labelsFit As Single
        Dim strVals() As String

        Dim font As New System.Drawing.Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)

        'Determine min and max values to be plotted
        minMax1.X = val1(0)
        minMax1.Y = val1(0)
        ' The range of the second series is tracked separately so it can have its own scale.
        minMax2.X = val2(0)
        minMax2.Y = val2(0)
        For i = 1 To nPoints
            If val1(i) < minMax1.X Then
                minMax1.X = val1(i)
            End If
            If val1(i) > minMax1.Y Then
                minMax1.Y = val1(i)
            End If
            If val2(i) < minMax2.X Then
                minMax2.X = val2(i)
            End If
            If val2(i) > minMax2.Y Then
                minMax2.Y = val2(i)
            End If
        Next

        If minMax1.Y <= minMax1.X Then
            minMax1.X = minMax1.Y - 1
        End If

        If minMax2.Y <= minMax2.X Then
            minMax2.X = minMax2.Y - 1
        End If

        ' In compare mode both series get the union of their ranges, so the two axes read the
        ' same. For example, ranges of -0.1 to 0.3 and 0 to 0.5 both become -0.1 to 0.5.
        If boolCompare Then
            If minMax1.X < minMax2.X Then
                minMax2.X = minMax1.X
            Else
                minMax1.X = minMax2.X
            End If
            If minMax1.Y > minMax2.Y Then
                minMax2.Y = minMax1.Y
            Else
                minMax1.Y = minMax2.Y
            End If
        End If

        'Get the Left Margin as well as the Base Margin size
        Dim strSize As SizeF
        Dim labelHeight As Integer
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font)
        labelHeight = strSize.Height
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font)
        LeftMargin = strSize.Width + 10
        strSize = g.MeasureString(FormatNumber(minMax2.Y, decPlaces), font)
        ' The right margin fits the second series' maximum label plus 10 pixels, because the right
        ' axis labels sit there.
        RightMargin = strSize.Width + 10

        'Define the line area bounds so that they make sense
        BaseLineLength = pbLineChart.Width - (LeftMargin + RightMargin)

        Dim strFormat As StringFormat
        strFormat = New StringFormat(StringFormatFlags.DirectionVertical)
        Dim w As Single, baseMarginNew As Integer
        baseMarginNew = BaseMargin
        For i = 0 To nPoints
            strSize = g.MeasureString(Keys(i), font, pbLineChart.Height, strFormat)
            w = strSize.Height
            If w > baseMarginNew Then
                baseMarginNew = w
            End If
        Next
        If BaseMargin < baseMarginNew Then
            BaseMargin = baseMarginNew + 2
        End If

        'Draw in an x axis
        strSize = g.MeasureString(Keys(0), font, pbLineChart.Height, strFormat)
        iLabels1 = strSize.Width
        Dim p1 As Pen = New Pen(Color.Black)
        g.DrawLine(p1, LeftMargin, pbLineChart.Height - BaseMargin, LeftMargin, TopMargin)
        g.DrawLine(p1, LeftMargin - 5, pbLineChart.Height - BaseMargin, pbLineChart.Width - RightMargin, pbLineChart.Height - BaseMargin)
        g.DrawLine(p1, LeftMargin - 5, TopMargin, pbLineChart.Width - RightMargin, TopMargin)
        g.DrawLine(p1, pbLineChart.Width - RightMargin, pbLineChart.Height - BaseMargin, pbLineChart.Width - RightMargin, TopMargin)

        VertLineLength = pbLineChart.Height - (BaseMargin + TopMargin)
        Dim rect As Rectangle = New Rectangle(LeftMargin + 1, TopMargin + 1, BaseLineLength - 1, VertLineLength - 1)
        Dim brush As System.Drawing.Brush
        brush = New SolidBrush(backColor)
        g.FillRectangle(brush, rect)

        'Draw in the Y axis first
        labelsFit = VertLineLength / labelHeight
        iDiv = labelsFit / 4
        Dim penLine As New Pen(Color.DarkGray, 1)
        Dim labelBrush = New SolidBrush(Color.Black)

        penLine.DashStyle = Drawing2D.DashStyle.Dash
        Dim deltaPix As Single = (VertLineLength / iDiv)
        ' yStep and yStep2 are the value steps per division for each axis, and yLabel and yLabel2 are
        ' the running label values.
        yStep = (minMax1.Y - minMax1.X) / iDiv
        yLabel = yStep
        yStep2 = (minMax2.Y - minMax2.X) / iDiv
        yLabel2 = yStep2

        strSize = g.MeasureString(FormatNumber(minMax1.X, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        g.DrawString(FormatNumber(minMax1.X, decPlaces), font, labelBrush, LeftMargin - w - 5, pbLineChart.Height - BaseMargin - labelHeight / 2)
        strSize = g.MeasureString(FormatNumber(minMax1.Y, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        g.DrawString(FormatNumber(minMax1.Y, decPlaces), font, labelBrush, LeftMargin - w - 5, TopMargin - labelHeight / 2)

        strSize = g.MeasureString(FormatNumber(minMax2.X, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        ' Right axis labels are left-aligned 5 pixels beyond the plot's right edge, level with the
        ' matching left labels.
        g.DrawString(FormatNumber(minMax2.X, decPlaces), font, labelBrush, LeftMargin + BaseLineLength + 5, pbLineChart.Height - BaseMargin - labelHeight / 2)
        strSize = g.MeasureString(FormatNumber(minMax2.Y, decPlaces), font, pbLineChart.Height)
        w = strSize.Width
        g.DrawString(FormatNumber(minMax2.Y, decPlaces), font, labelBrush, LeftMargin + BaseLineLength + 5, TopMargin - labelHeight / 2)

        'Draw in the lines
        yLabel = minMax1.X + yStep
        yLabel2 = minMax2.X + yStep2
        ' Each pass draws the left tick, the dashed grid line and the left label for series 1,
        ' then the right tick and right label for series 2 at the same height.
        For i = 1 To iDiv - 1
            g.DrawLine(Pens.Black, LeftMargin - 5, pbLineChart.Height - BaseMargin - i * deltaPix, LeftMargin, pbLineChart.Height - BaseMargin - i * deltaPix)
            g.DrawLine(penLine, LeftMargin + 1, pbLineChart.Height - BaseMargin - i * deltaPix, pbLineChart.Width - RightMargin, pbLineChart.Height - BaseMargin - i * deltaPix)
            strSize = g.MeasureString(FormatNumber(yLabel, decPlaces), font, pbLineChart.Height)
            w = strSize.Width
            g.DrawString(FormatNumber(yLabel, decPlaces), font, labelBrush, LeftMargin - w - 5, pbLineChart.Height - BaseMargin - i * deltaPix - labelHeight / 2)
            g.DrawLine(Pens.Black, LeftMargin + BaseLineLength, pbLineChart.Height - BaseMargin - i * deltaPix, LeftMargin + BaseLineLength + 5, pbLineChart.Height - BaseMargin - i * deltaPix)
            strSize = g.MeasureString(FormatNumber(yLabel2, decPlaces), font, pbLineChart.Height)
            w = strSize.Width
            g.DrawString(FormatNumber(yLabel2, decPlaces), font, labelBrush, LeftMargin + BaseLineLength + 5, pbLineChart.Height - BaseMargin - i * deltaPix - labelHeight / 2)
            yLabel += yStep
            yLabel2 += yStep2
        Next

        ReDim pointX(nPoints)
        Dim deltaPixX As Single
        deltaPixX = (BaseLineLength / nPoints)
        pointX(0) = LeftMargin
        For i = 1 To nPoints
            pointX(i) = pointX(i - 1) + deltaPixX
        Next

        'Calculate which label is our labelDistance point
        slope1 = BaseLineLength / iLabels1
        iSpacingDotsX = 2 + CInt(iLabels1 / deltaPixX)
        ' Unlike DrawOneLine, labelling starts at the first step rather than at index 0, so the
        ' first key gets no label or grid line.
        For i = iSpacingDotsX To nPoints Step iSpacingDotsX
            g.DrawLine(penLine, pointX(i), pbLineChart.Height - BaseMargin, pointX(i), TopMargin)
            g.DrawString(Keys(i), font, labelBrush, pointX(i), pbLineChart.Height - BaseMargin + 2, strFormat)
        Next

        ' Each series has its own slope and offset, mapping its minimum to the base line and its
        ' maximum to TopMargin. In compare mode the two mappings are identical.
        slope1 = VertLineLength / (minMax1.X - minMax1.Y)
        yOffset1 = TopMargin - slope1 * minMax1.Y
        slope2 = VertLineLength / (minMax2.X - minMax2.Y)
        yOffset2 = TopMargin - slope2 * minMax2.Y

        Dim penLine1 As Pen = New Pen(color1)
        penLine1.Width = penWidth
        Dim penLine2 As Pen = New Pen(color2)
        penLine2.Width = penWidth
        Dim penDot1 As Pen
        Dim penDot2 As Pen
        If Not drawDots Then
            penDot1 = New Pen(backColor)
            penDot1.Width = 1
            penDot2 = New Pen(backColor)
            penDot2.Width = 1
        Else
            penDot1 = New Pen(color1)
            penDot1.Width = penWidth
            penDot2 = New Pen(color2)
            penDot2.Width = penWidth
        End If
        Dim brush1 As System.Drawing.Brush
        Dim brush2 As System.Drawing.Brush
        brush1 = New SolidBrush(color1)
        brush2 = New SolidBrush(color2)

        ' Three cells per row: key, series 1 and series 2, each formatted to decPlaces.
        ReDim strVals(2)
        grdLabels.Columns.Clear()
        grdLabels.Columns.Add("Key", "")
        grdLabels.Columns.Add(colTitle1, colTitle1)
        grdLabels.Columns.Add(colTitle2, colTitle2)
        grdLabels.EnableHeadersVisualStyles = False
        grdLabels.Columns(1).HeaderCell.Style.BackColor = color1
        grdLabels.Columns(2).HeaderCell.Style.BackColor = color2

        strVals(0) = Keys(0)
        strVals(1) = FormatNumber(val1(0), decPlaces)
        strVals(2) = FormatNumber(val2(0), decPlaces)
        grdLabels.Rows.Add(strVals)

        ' Draws both series in the same pass, each from i - 1 to i, and adds the grid row for
        ' index i.
        For i = 1 To nPoints
            g.DrawEllipse(penDot1, pointX(i) - penLine1.Width / 2, yOffset1 + slope1 * val1(i) - penLine1.Width / 2, penLine1.Width, penLine1.Width)
            g.FillEllipse(brush1, pointX(i) - penLine1.Width / 2, yOffset1 + slope1 * val1(i) - penLine1.Width / 2, penLine1.Width, penLine1.Width)
            g.DrawLine(penLine1, pointX(i - 1), yOffset1 + slope1 * val1(i - 1), pointX(i), yOffset1 + slope1 * val1(i))

            g.DrawEllipse(penDot2, pointX(i) - penLine2.Width / 2, yOffset2 + slope2 * val2(i) - penLine2.Width / 2, penLine2.Width, penLine2.Width)
            g.FillEllipse(brush2, pointX(i) - penLine2.Width / 2, yOffset2 + slope2 * val2(i) - penLine2.Width / 2, penLine2.Width, penLine2.Width)
            g.DrawLine(penLine2, pointX(i - 1), yOffset2 + slope2 * val2(i - 1), pointX(i), yOffset2 + slope2 * val2(i))

            strVals(0) = Keys(i)
            strVals(1) = FormatNumber(val1(i), decPlaces)
            strVals(2) = FormatNumber(val2(i), decPlaces)
            grdLabels.Rows.Add(strVals)
        Next
        pbLineChart.Image = bmap
        g.Dispose()
    End Sub
End Class
