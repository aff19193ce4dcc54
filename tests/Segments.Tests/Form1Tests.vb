Public Class Form1Tests

    ' The colour nearest the data point (x, y) among those given, searched within two pixels of it in the printed chart.
    Private Shared Function ColourNear(chart As DynaPlot.DynaPlot, x As Double, y As Double, ParamArray colours As Color()) As Color
        Using frame As New Bitmap(chart.Width, chart.Height)
            Using g = Graphics.FromImage(frame)
                chart.Print(g)
            End Using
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
        End Using
        Return Color.Empty
    End Function

    <Fact>
    Public Sub FiveCurvesShowTheTransitionRules()
        Using form As New Segments.Form1()
            form.Show()
            Application.DoEvents()
            Dim chart = form.DynaPlot1
            ' Every curve rises from point 1 (x 2, y 0.1) to point 2 (x 3, y 10.1), plus its offset; the
            ' first segment holds points 0 and 1, the second points 2 and 3.
            ' Last point: the rising line already belongs to the second segment (blue).
            Assert.Equal(Color.Blue, ColourNear(chart, 2.5, 115.1, Color.Red, Color.Blue))
            ' Halfway: blue up to the middle of the line, red after it.
            Assert.Equal(Color.Blue, ColourNear(chart, 2.3, 88.1, Color.Red, Color.Blue))
            Assert.Equal(Color.Red, ColourNear(chart, 2.7, 92.1, Color.Red, Color.Blue))
            ' Next segment: the second segment (red) takes the line to its first point.
            Assert.Equal(Color.Red, ColourNear(chart, 2.5, 65.1, Color.Red, Color.Yellow))
            ' A given point: yellow up to (2.25, 3.5), red from there to point 2.
            Assert.Equal(Color.Yellow, ColourNear(chart, 2.125, 36.8, Color.Red, Color.Yellow))
            Assert.Equal(Color.Red, ColourNear(chart, 2.625, 41.8, Color.Red, Color.Yellow))
            ' Invisible: the second segment takes the curve's own colour, which no other segment shows.
            Dim own = chart.DataCurves(4).Curve.PenStyle.Color
            Assert.Equal(own, ColourNear(chart, 2.5, 15.1, own, Color.Cyan))
            Assert.Equal(Color.Cyan, ColourNear(chart, 1.5, 10.1, own, Color.Cyan))
        End Using
    End Sub

    <Fact>
    Public Sub LogXSwitchesTheXAxisBetweenLinearAndLogarithmic()
        Using form As New Segments.Form1()
            form.Show()
            Dim x = form.DynaPlot1.Axes.XAxis
            form.LogXCheck.CheckState = CheckState.Checked
            Assert.Equal(DynaPlot.ScaleType.Log, x.ScaleType)
            ' On a log axis 1 to 2 is as wide as 10 to 20.
            Assert.InRange((x.PixelCoordinate(2) - x.PixelCoordinate(1)) - (x.PixelCoordinate(20) - x.PixelCoordinate(10)), -1, 1)
            form.LogXCheck.CheckState = CheckState.Unchecked
            Assert.Equal(DynaPlot.ScaleType.Lin, x.ScaleType)
            Assert.InRange((x.PixelCoordinate(20) - x.PixelCoordinate(10)) - 10 * (x.PixelCoordinate(2) - x.PixelCoordinate(1)), -10, 10)
        End Using
    End Sub

End Class
