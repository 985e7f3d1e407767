''' <summary>
''' Collects values, each with a color and a label, and draws them as vertical bars on a new bitmap
''' that replaces a PictureBox's image. initialize must run before addSlice or either draw method,
''' and each draw method needs at least one slice because it reads element 0 to seed the minimum and
''' maximum. Both draw methods map each value linearly to a bar height, then paint the bar as two
''' opposite diagonal gradient halves with a dark outline. DrawVerticalBar can also rebuild a grid
''' with one row per slice, and both dispose the image they replace.
''' </summary>
Public Class newBarGraph
    ''' <summary>
    ''' Holds barSlice objects in insertion order, which is also the left-to-right order of the
    ''' bars.
    ''' </summary>
    Public barSliceCollection As ArrayList
    Public Class barSlice
        Public value As Single
        Public clr As Color
        Public key As String
    End Class
    ''' <summary>
    ''' Gap between neighbouring bars, and also the smallest width a bar may have.
    ''' </summary>
    Private Const cellSpacing As Integer = 4
    Private Const padding As Integer = 4
    ''' <summary>
    ''' Blank margin at the left and right ends of the bar row.
    ''' </summary>
    Private Const border As Integer = 10
    ''' <summary>
    ''' Calling this again discards every slice added so far.
    ''' </summary>
    Public Sub initialize()
        barSliceCollection = New ArrayList
    End Sub
    ''' <summary>
    ''' Names are not checked, so a repeated name still adds a separate bar.
    ''' </summary>
    Public Sub addSlice(ByVal xVal As Single, ByVal clr As Color, ByVal strName As String)
        Dim obj As New barSlice
        obj.value = xVal
        obj.clr = clr
        obj.key = strName
        barSliceCollection.Add(obj)
    End Sub
    ' this is the complex one. It draws each bar as a gradient.
    Public Function DrawVerticalBarGradient(ByVal pBox As PictureBox) As PointF
        ' Returns a PointF with X as the smallest value and Y as the largest; when all values are
        ' equal, X is one less than Y.
        Dim bmp As New Bitmap(pBox.Width, pBox.Height)
        Dim g As System.Drawing.Graphics = Graphics.FromImage(bmp)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' this is for the background gradient from the deeper color to the lighter color.
        Dim r As New Rectangle(0, 0, pBox.Width, pBox.Height)
        ' The vertical mode shades from a darker BackColor at the top to the plain BackColor at
        ' the bottom.
        Dim myBackgroundGradient As New Drawing2D.LinearGradientBrush(r, garreriaCommon.getDarkColor(pBox.BackColor, 255), pBox.BackColor, Drawing2D.LinearGradientMode.Vertical)
        ' draw the gradient on the picture box
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.FillRectangle(myBackgroundGradient, r)
        ' Example: a 300 px box with 5 slices gives 300 - 16 - 20 = 264, and 264 / 5 = 52.8, which
        ' rounds to 53 px per bar.
        Dim width As Integer = (pBox.Width) - (cellSpacing * ((barSliceCollection.Count) - 1))
        width = width - (border * 2)
        Dim interval As Integer = width / (barSliceCollection.Count)
        If interval < cellSpacing Then interval = cellSpacing
        Dim x As Single = border
        Dim y As Single = 0
        Dim maxValue As Single = CType(barSliceCollection(0), barSlice).value
        Dim minValue As Single = maxValue
        For i = 1 To barSliceCollection.Count - 1
            Dim v As Single = CType(barSliceCollection(i), barSlice).value
            If (v > maxValue) Then maxValue = v
            If (v < minValue) Then minValue = v
        Next
        ' Equal values would make the division below divide by zero, so the span is forced to 1.
        If minValue = maxValue Then minValue = maxValue - 1
        Dim topMargin As Integer = CInt(pBox.Height * 0.15)
        If topMargin < 5 Then topMargin = 5
        ' Example: height 200 (so topMargin 30) and values 10 to 50 give k = 162 / 40 = 4.05 and b
        ' = -10.5, so 10 becomes a 30 px bar and 50 a 192 px bar whose top sits at y = 8.
        Dim k As Single = (pBox.Height - 8 - topMargin) / (maxValue - minValue)
        Dim b As Single = topMargin - (k * (minValue))
        Dim m As Integer
        Dim rect As Rectangle, frontRect As Rectangle, rightRect As Rectangle
        Dim idx As Integer = 0
        Dim thisSlice As barSlice
        ' draw the bars here
        For Each thisSlice In barSliceCollection
            ' The result is rounded into an Integer. Clamping to 1 keeps the rectangle height
            ' positive.
            m = b + (k * (thisSlice.value))
            If m <= 0 Then m = 1
            y = pBox.Height - m
            rect = New Rectangle(x, y, interval - 2, m)
            frontRect = New Rectangle(x, y, interval / 2, m)
            ' The right half starts 2 px inside the left half, so it ends at x + interval - 2, the
            ' same right edge as the outline.
            rightRect = New Rectangle(x + (interval / 2) - 2, y, interval / 2, m)
            ' rect now has the coordinates of the bar

            ' draw the bar on the screen here
            Dim frontGradient As New Drawing2D.LinearGradientBrush(frontRect, garreriaCommon.getLightColor(thisSlice.clr, 255), garreriaCommon.getDarkColor(thisSlice.clr, 55), Drawing2D.LinearGradientMode.BackwardDiagonal)
            Dim rightGradient As New Drawing2D.LinearGradientBrush(rightRect, garreriaCommon.getLightColor(thisSlice.clr, 255), garreriaCommon.getDarkColor(thisSlice.clr, 55), Drawing2D.LinearGradientMode.ForwardDiagonal)
            g.FillRectangle(frontGradient, frontRect)
            g.FillRectangle(rightGradient, rightRect)
            Dim pn As New Pen(garreriaCommon.getDarkColor(thisSlice.clr, 1), 1)
            g.DrawRectangle(pn, rect)
            frontGradient.Dispose()
            rightGradient.Dispose()
            pn.Dispose()
            ' Each bar takes its width plus the spacing gap, e.g. 53 + 4 = 57 px.
            x = x + interval + cellSpacing
            idx = idx + 1
        Next
        ' The new image is assigned before the old one is disposed, so the box never holds a
        ' disposed image.
        Dim oldImage As Image = pBox.Image
        pBox.Image = bmp
        If oldImage IsNot Nothing Then oldImage.Dispose()
        g.Dispose()
        myBackgroundGradient.Dispose()
        Dim result As New PointF
        result.X = minValue
        result.Y = maxValue
        Return result
    End Function
    ''' <summary>
    ''' Uses the same scaling and bar painting as DrawVerticalBarGradient without the background
    ''' gradient. When grd is given, it also lists every slice there.
    ''' </summary>
    Public Sub DrawVerticalBar(ByVal pBox As PictureBox, ByVal grd As DataGridView)
        Dim myBackColor As New SolidBrush(pBox.BackColor)
        Dim width As Integer = (pBox.Width) - (cellSpacing * ((barSliceCollection.Count) - 1))
        width = width - (border * 2)
        Dim interval As Integer = width / (barSliceCollection.Count)
        If interval < cellSpacing Then interval = cellSpacing
        Dim x As Single = border
        Dim y As Single = 0
        Dim maxValue As Single = CType(barSliceCollection(0), barSlice).value
        Dim minValue As Single = maxValue
        For i = 1 To barSliceCollection.Count - 1
            Dim v As Single = CType(barSliceCollection(i), barSlice).value
            If (v > maxValue) Then maxValue = v
            If (v < minValue) Then minValue = v
        Next
        If minValue = maxValue Then minValue = maxValue - 1
        Dim topMargin As Integer = CInt(pBox.Height * 0.15)
        If topMargin < 5 Then topMargin = 5
        Dim k As Single = (pBox.Height - 8 - topMargin) / (maxValue - minValue)
        Dim b As Single = topMargin - (k * (minValue))
        ' Bar positions are still computed from the full pBox height, while the bitmap is 4 px
        ' shorter.
        Dim bmp As New Bitmap(pBox.Width - 8, pBox.Height - 4)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' The grid's columns are rebuilt on every call, and its Tag holds the border width as
        ' text.
        If Not grd Is Nothing Then grd.Columns.Clear()
        If Not grd Is Nothing Then grd.Columns.Add("Trader", "Trader")
        If Not grd Is Nothing Then grd.Columns.Add("Value", "Value")
        If Not grd Is Nothing Then grd.Tag = border.ToString
        Dim idx As Integer = 0
        Dim m As Integer
        Dim rect As Rectangle, frontRect As Rectangle, rightRect As Rectangle
        Dim thisSlice As barSlice
        For Each thisSlice In barSliceCollection
            m = b + (k * (thisSlice.value))
            If m <= 0 Then m = 1
            y = pBox.Height - m
            rect = New Rectangle(x, y, interval - 2, m)
            frontRect = New Rectangle(x, y, interval / 2, m)
            rightRect = New Rectangle(x + (interval / 2) - 2, y, interval / 2, m)
            ' rect now has the coordinates of the bar

            ' draw the bar on the screen here

            Dim frontGradient As New Drawing2D.LinearGradientBrush(frontRect, garreriaCommon.getLightColor(thisSlice.clr, 255), garreriaCommon.getDarkColor(thisSlice.clr, 55), Drawing2D.LinearGradientMode.BackwardDiagonal)
            Dim rightGradient As New Drawing2D.LinearGradientBrush(rightRect, garreriaCommon.getLightColor(thisSlice.clr, 255), garreriaCommon.getDarkColor(thisSlice.clr, 55), Drawing2D.LinearGradientMode.ForwardDiagonal)
            g.FillRectangle(frontGradient, frontRect)
            g.FillRectangle(rightGradient, rightRect)

            Dim pn As New Pen(garreriaCommon.getDarkColor(thisSlice.clr, 1), 1)
            g.DrawRectangle(pn, rect)
            frontGradient.Dispose()
            rightGradient.Dispose()
            pn.Dispose()
            If Not grd Is Nothing Then
                ' set the cell number as the tag for the row for use later
                Dim row As New DataGridViewRow
                row.CreateCells(grd)
                row.Cells(0).Value = thisSlice.key

                ' Two decimals, with a leading zero, parentheses for negative values and digit
                ' grouping.
                row.Cells(1).Value = FormatNumber(thisSlice.value, 2, TriState.True, TriState.True, TriState.True)

                row.Cells(1).Style.BackColor = thisSlice.clr
                ' The row keeps the bar's left x and its index as tags, which ties each row to its
                ' bar.
                row.Cells(1).Tag = x.ToString
                row.Cells(0).Tag = idx.ToString
                grd.Rows.Add(row)
            End If
            x = x + interval + cellSpacing
            idx = idx + 1
        Next
        Dim oldImage As Image = pBox.Image
        pBox.Image = bmp
        If oldImage IsNot Nothing Then oldImage.Dispose()
        ' Columns are sized only after all rows exist, so every cell's width is taken into
        ' account.
        If Not grd Is Nothing Then grd.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        g.Dispose()
        myBackColor.Dispose()
    End Sub
End Class
