Public Class Form1Tests

    ' The value of a polyline at x (its x rising).
    Private Shared Function ValueAt(c As DynaPlot.Curve, x As Double) As Double
        For i = 0 To c.Length - 2
            If c.XValue(i) <= x AndAlso x <= c.XValue(i + 1) Then
                Return c.YValue(i) + (c.YValue(i + 1) - c.YValue(i)) * (x - c.XValue(i)) / (c.XValue(i + 1) - c.XValue(i))
            End If
        Next
        Return Double.NaN
    End Function

    ' How far point i of the curve lies inside its band of a lower and an upper limit (negative: outside).
    Private Shared Function Margin(c As DynaPlot.Curve, bands As DynaPlot.ToleranceCurves, i As Integer) As Double
        Dim lower = bands(0).Curve, upper = bands(1).Curve
        Return Math.Min(c.YValue(i) - ValueAt(lower, c.XValue(i)), ValueAt(upper, c.XValue(i)) - c.YValue(i))
    End Function

    ' The colour of the printed chart at the data point (x, y), looked for within two pixels among those given.
    Private Shared Function ColourNear(chart As DynaPlot.DynaPlot, frame As Bitmap, x As Double, y As Double, ParamArray colours As Color()) As Color
        Dim px = chart.Axes.XAxis.PixelCoordinate(x), py = chart.Axes.YAxis.PixelCoordinate(y)
        For r = 0 To 2
            For dx = -r To r
                For dy = -r To r
                    Dim found = frame.GetPixel(px + dx, py + dy).ToArgb()
                    For Each c In colours
                        If found = c.ToArgb() Then Return c
                    Next
                Next
            Next
        Next
        Return Color.Empty
    End Function

    <Fact>
    Public Sub ACurveIsTestedAgainstItsOwnBandAndTheOthersAgainstTheChartWideBandInBothColours()
        Using form As New Tolerance2.Form1()
            form.Show()
            Application.DoEvents()
            Dim chart = form.DynaPlot1
            Dim frame As New Bitmap(chart.Width, chart.Height)
            Using g = Graphics.FromImage(frame)
                chart.Print(g)
            End Using
            Dim outColour = chart.DataCurves.OutOfBoundsPen.Color
            For k = 0 To 2
                Dim dataCurve = chart.DataCurves(k)
                Dim c = dataCurve.Curve
                ' "one" has a band of its own; "two" and "three" use the chart's.
                Dim bands = If(k = 0, dataCurve.ToleranceCurves, chart.ToleranceCurves)
                Assert.Equal(If(k = 0, 2, 0), dataCurve.ToleranceCurves.Count)
                Dim deepest = 0, highest = 0
                For i = 0 To c.Length - 1
                    If Margin(c, bands, i) < Margin(c, bands, deepest) Then deepest = i
                    If Margin(c, bands, i) > Margin(c, bands, highest) Then highest = i
                Next
                Assert.Equal(Margin(c, bands, deepest) >= 0, dataCurve.Verdict)
                ' Each of the three leaves its band somewhere; that part is drawn with the out-of-bounds
                ' pen, the part well inside with the curve's own.
                Assert.True(Margin(c, bands, deepest) < -1)
                Dim own = c.PenStyle.Color
                Assert.Equal(outColour, ColourNear(chart, frame, c.XValue(deepest), c.YValue(deepest) + c.OffsetY, outColour, own))
                Assert.Equal(own, ColourNear(chart, frame, c.XValue(highest), c.YValue(highest) + c.OffsetY, outColour, own))
            Next
        End Using
    End Sub

End Class
