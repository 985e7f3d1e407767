''' <summary>
''' Regression calculator on the loaded dataset: ordinary least squares of one field (Y) on another
''' (X) across the selected stocks. A stock without a dataset value for either field is left out.
''' </summary>
Public Class frmRegression

    Private Sub frmRegression_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every stock holds the same fields, so the first one gives the list.
        For Each s As clsSecurity In security.Values
            Dim fields As ArrayList = s.getFieldList
            fields.Sort()
            cmbDependent.Items.AddRange(fields.ToArray)
            cmbExplanatory.Items.AddRange(fields.ToArray)
            Exit For
        Next
    End Sub

    Private Sub btnCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculate.Click
        Dim xs As New List(Of Double), ys As New List(Of Double)
        For Each s As clsSecurity In security.Values
            If s.stockSelected = "True" AndAlso s.hasDatasetValue(cmbExplanatory.Text) AndAlso s.hasDatasetValue(cmbDependent.Text) Then
                xs.Add(s.getValue(cmbExplanatory.Text))
                ys.Add(s.getValue(cmbDependent.Text))
            End If
        Next
        lblIntercept.Text = "Intercept" : lblSlope.Text = "Slope" : lblRSquared.Text = "R-squared"
        lblCount.Text = "Stocks used: " & xs.Count
        If xs.Count < 2 Then
            setlabeltext(lblStatus, "At least two selected stocks need values for both fields", Color.Red, Color.White)
            Exit Sub
        End If
        Dim meanX As Double = xs.Average, meanY As Double = ys.Average
        Dim sxx, syy, sxy As Double
        For i As Integer = 0 To xs.Count - 1
            sxx += (xs(i) - meanX) ^ 2
            syy += (ys(i) - meanY) ^ 2
            sxy += (xs(i) - meanX) * (ys(i) - meanY)
        Next
        If sxx = 0 Then
            setlabeltext(lblStatus, "The explanatory field has the same value for every stock", Color.Red, Color.White)
            Exit Sub
        End If
        lblSlope.Text = "Slope: " & FormatNumber(sxy / sxx, 4)
        lblIntercept.Text = "Intercept: " & FormatNumber(meanY - sxy / sxx * meanX, 4)
        lblRSquared.Text = "R-squared: " & FormatNumber(sxy * sxy / (sxx * syy), 4)
        setlabeltext(lblStatus, "Calculation complete", Color.LightGreen, Color.Black)
    End Sub
End Class
