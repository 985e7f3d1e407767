' Stand-in for the chart control of System.Windows.Forms.DataVisualization, which Mono ships only as
' a stub that throws. A chart renderer is not rebuilt: these are only the types and members the
' program calls. The chart keeps its areas, series and points and draws them plainly in its first
' chart area: columns by default, circle markers for SeriesChartType.Point, with axis lines, value
' labels on the Y axis (unless it is disabled) and the points' labels on the X axis. 3D, light
' style, gradients, border and shadow colours, custom properties and tooltips are kept, not drawn.
Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' The library's AxisEnabled also has True and numbers its members Auto 0, True 1, False 2;
    ''' here False is 1, so only the names match, not the stored numbers.
    ''' </summary>
    Public Enum AxisEnabled
        Auto
        [False]
    End Enum

    Public Enum BorderSkinStyle
        None
        Sunken
    End Enum

    Public Enum ChartValueType
        Auto
        [Single]
        [String]
    End Enum

    Public Enum GradientStyle
        None
        TopBottom
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    Public Enum LightStyle
        None
        Realistic
    End Enum

    Public Enum MarkerStyle
        None
        Circle
    End Enum

    ''' <summary>
    ''' Only two chart types are here, numbered Column 0 and Point 1, whereas the library numbers
    ''' Point 0 and Column 10, so a cast or saved number means something different here.
    ''' </summary>
    Public Enum SeriesChartType
        Column
        Point
    End Enum

    Public Class Chart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private initializing As Boolean
        Public ReadOnly Property ChartAreas As New ChartAreaCollection(Me)
        Public ReadOnly Property Series As New SeriesCollection(Me)
        Public ReadOnly Property BorderSkin As New BorderSkin

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            initializing = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            initializing = False
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            If BorderSkin.SkinStyle = BorderSkinStyle.Sunken Then ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
            If initializing OrElse ChartAreas.Count = 0 Then Return
            Dim area = ChartAreas(0)
            Dim n = If(Series.Count = 0, 0, Series.Max(Function(s) s.Points.Count))
            Dim ys = (From s In Series, p In s.Points Where p.YValues.Length > 0 Select p.YValues(0)).ToList()

            ' Value range, widened to whole steps of 1, 2 or 5 times a power of ten (about five).
            Dim lo = If(ys.Count = 0, 0, ys.Min()), hi = If(ys.Count = 0, 1, ys.Max())
            If area.AxisY.IsStartedFromZero Then lo = Math.Min(lo, 0) : hi = Math.Max(hi, 0)
            Dim raw = If(hi > lo, (hi - lo) / 5, Math.Max(Math.Abs(hi), 1) / 5)
            If hi = lo Then lo -= 2 * raw : hi += 2 * raw
            Dim pow = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim stepY = pow * {1, 2, 5, 10}.First(Function(f) f * pow >= raw * 0.999)
            Dim ticks = Enumerable.Range(CInt(Math.Floor(lo / stepY)), CInt(Math.Ceiling(hi / stepY) - Math.Floor(lo / stepY)) + 1).Select(Function(k) k * stepY).ToList()
            lo = ticks.First() : hi = ticks.Last()

            ' Room for the Y labels on the left and the point labels below, turned upright when
            ' they are wider than a point's slot.
            Dim showY = area.AxisY.Enabled <> AxisEnabled.False
            Dim labels = Enumerable.Range(0, n).Select(Function(i) labelAt(i)).ToList()
            Dim left = 8.0F + If(showY, ticks.Max(Function(v) g.MeasureString(v.ToString("G4"), Font).Width), 0)
            Dim slotW = (Width - left - 10) / Math.Max(n, 1)
            Dim labelW = If(n = 0, 0, labels.Max(Function(t) g.MeasureString(t, Font).Width))
            Dim upright = labelW > slotW
            Dim bottom = 8 + If(upright, Math.Min(labelW, Height / 3.0F), Font.Height)
            Dim plot As New RectangleF(left, 8, Width - left - 10, Height - bottom - 16)
            If plot.Width < 1 OrElse plot.Height < 1 Then Return
            Dim yPix = Function(v As Double) CSng(plot.Bottom - (v - lo) / (hi - lo) * plot.Height)

            Using fore As New SolidBrush(ForeColor), axisPen As New Pen(ForeColor), gridPen As New Pen(Color.FromArgb(96, Color.Black))
                If Not area.BackColor.IsEmpty Then
                    Using b As New SolidBrush(area.BackColor)
                        g.FillRectangle(b, plot)
                    End Using
                End If
                If showY Then
                    For Each v In ticks
                        Dim y = yPix(v)
                        g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                        Dim t = v.ToString("G4")
                        Dim sz = g.MeasureString(t, Font)
                        g.DrawString(t, Font, fore, plot.Left - sz.Width - 3, y - sz.Height / 2)
                    Next
                End If
                g.DrawLine(axisPen, plot.Left, plot.Top, plot.Left, plot.Bottom)
                ' AxisX.Enabled is never read, so the X axis line and the point labels are drawn
                ' even when it is False; the library hides a disabled axis.
                g.DrawLine(axisPen, plot.Left, plot.Bottom, plot.Right, plot.Bottom)

                ' Point labels, every step-th one where upright labels would overlap.
                Dim stepBy = If(upright, Math.Max(1, CInt(Math.Ceiling(Font.Height / slotW))), 1)
                Using fmt As New StringFormat With {.Alignment = If(upright, StringAlignment.Near, StringAlignment.Center)}
                    For i = 0 To n - 1 Step stepBy
                        Dim cx = plot.Left + (i + 0.5F) * slotW
                        Dim saved = g.Save()
                        g.TranslateTransform(cx, plot.Bottom + 3)
                        If upright Then g.RotateTransform(90)
                        Dim r = If(upright, New RectangleF(0, -Font.Height / 2.0F, bottom, Font.Height + 2),
                                   New RectangleF(-slotW / 2, 0, slotW, Font.Height + 2))
                        g.DrawString(labels(i), Font, fore, r, fmt)
                        g.Restore(saved)
                    Next
                End Using

                Dim baseY = yPix(Math.Min(Math.Max(0, lo), hi))
                For Each s In Series
                    For i = 0 To s.Points.Count - 1
                        Dim p = s.Points(i)
                        If p.YValues.Length = 0 Then Continue For
                        Dim y = yPix(p.YValues(0))
                        Dim cx = plot.Left + (i + 0.5F) * slotW
                        ' A series with no colour of its own falls back to one fixed colour here,
                        ' so such series all look alike; the library gives each series its own
                        ' colour from the chart's palette.
                        Using b As New SolidBrush(If(Not p.Color.IsEmpty, p.Color, If(Not s.Color.IsEmpty, s.Color, Color.SteelBlue)))
                            If s.ChartType = SeriesChartType.Point Then
                                Dim m = Math.Max(s.MarkerSize, 1)
                                g.FillEllipse(b, cx - m / 2.0F, y - m / 2.0F, m, m)
                            Else
                                ' Every series uses the same slot for point i, so columns of
                                ' several series overlap and later series paint over earlier ones;
                                ' the library sets column series of one area side by side.
                                Dim w = Math.Max(slotW * 0.8F, 1)
                                g.FillRectangle(b, cx - w / 2, Math.Min(y, baseY), w, Math.Max(Math.Abs(y - baseY), 1))
                            End If
                        End Using
                    Next
                Next
            End Using
        End Sub

        ' The label of the i-th point: the first series' point that has one.
        Private Function labelAt(ByVal i As Integer) As String
            For Each s In Series
                If i < s.Points.Count Then
                    Dim p = s.Points(i)
                    If p.AxisLabel <> "" Then Return p.AxisLabel
                    If p.XValue <> 0 Then Return p.XValue.ToString("G4")
                End If
            Next
            Return ""
        End Function
    End Class

    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle
    End Class

    Public Class ChartArea
        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Name As String = ""
        Public Property BackColor As Color
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
        Public ReadOnly Property InnerPlotPosition As New ElementPosition
    End Class

    Public Class Axis
        Public Property Enabled As AxisEnabled
        Public Property IsMarginVisible As Boolean = True
        Public Property IsStartedFromZero As Boolean = True
        Public Property IntervalAutoMode As IntervalAutoMode
    End Class

    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
        Public Property LightStyle As LightStyle
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
    End Class

    Public Class Series
        Friend owner As Chart

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(ByVal name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property ChartType As SeriesChartType
        Public ReadOnly Property Points As DataPointCollection
        Public Property Color As Color
        Public Property BorderColor As Color
        Public Property MarkerColor As Color
        Public Property ShadowColor As Color
        Public Property BackSecondaryColor As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property MarkerSize As Integer = 5
        Public Property MarkerStyle As MarkerStyle
        Public Property XValueType As ChartValueType
        Public Property YValueType As ChartValueType
        Public Property CustomProperties As String = ""
        Public Property IsVisibleInLegend As Boolean = True
        ''' <summary>
        ''' Kept but never read here: no values are written beside the points, while the library
        ''' shows each point's value as a label when this is True.
        ''' </summary>
        Public Property IsValueShownAsLabel As Boolean
        Public Property ToolTip As String = ""
        Public Property AxisLabel As String = ""
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {}
        Public Property AxisLabel As String = ""
        Public Property Color As Color
    End Class

    ''' <summary>Base of the chart's collections: a change repaints the chart.</summary>
    Public Class ChartElementCollection(Of T)
        Inherits Collection(Of T)
        Private ReadOnly repaint As Action

        Friend Sub New(ByVal repaint As Action)
            Me.repaint = repaint
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            repaint()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            repaint()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            repaint()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            repaint()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartElementCollection(Of ChartArea)

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(Sub() chart.Invalidate())
        End Sub

        Public Overloads Function Add(ByVal name As String) As ChartArea
            Dim area As New ChartArea(name)
            Add(area)
            Return area
        End Function
    End Class

    Public Class SeriesCollection
        Inherits ChartElementCollection(Of Series)
        Private ReadOnly chart As Chart

        Friend Sub New(ByVal chart As Chart)
            MyBase.New(Sub() chart.Invalidate())
            Me.chart = chart
        End Sub

        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Series)
            item.owner = chart
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits ChartElementCollection(Of DataPoint)
        Private ReadOnly series As Series

        Friend Sub New(ByVal series As Series)
            MyBase.New(Sub() series.owner?.Invalidate())
            Me.series = series
        End Sub

        ''' <summary>Adds a point; a text X value (or a String XValueType) becomes its axis label.</summary>
        Public Function AddXY(ByVal xValue As Object, ByVal ParamArray yValue As Object()) As Integer
            Dim p As New DataPoint With {.YValues = yValue.Select(Function(v) CDbl(v)).ToArray()}
            If TypeOf xValue Is String OrElse series.XValueType = ChartValueType.String Then
                p.AxisLabel = Convert.ToString(xValue)
            Else
                p.XValue = CDbl(xValue)
            End If
            Add(p)
            Return Count - 1
        End Function
    End Class
End Namespace
