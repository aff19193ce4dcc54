Public Class Form1Tests

    Private Shared Sub PumpUntil(condition As Func(Of Boolean), Optional milliseconds As Integer = 3000)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    ' Whether the printed chart shows the colour within two pixels of the data point (x, y).
    Private Shared Function ColourNear(chart As DynaPlot.DynaPlot, x As Double, y As Double, colour As Color) As Boolean
        Using frame As New Bitmap(chart.Width, chart.Height)
            Using g = Graphics.FromImage(frame)
                chart.Print(g)
            End Using
            Dim px = chart.Axes.XAxis.PixelCoordinate(x), py = chart.Axes.YAxis.PixelCoordinate(y)
            For dx = -2 To 2
                For dy = -2 To 2
                    If frame.GetPixel(px + dx, py + dy).ToArgb() = colour.ToArgb() Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    <Fact>
    Public Sub TheTimerMakesTheGapSegmentOverTheXJumpBlink()
        Using form As New Gap.Form1()
            form.Show()
            Dim chart = form.DynaPlot1
            Dim gapSegment = chart.DataCurves(0).Curve.Segments(1)
            ' The line over the jump runs from point 10 (x 10) to point 11 (x 16), both at y 20.
            Dim style = gapSegment.Style
            Assert.Equal(style = DynaPlot.LineStyle.Solid, ColourNear(chart, 13, 20, Color.Red))
            PumpUntil(Function() gapSegment.Style <> style)
            Assert.NotEqual(style, gapSegment.Style)
            Assert.Equal(gapSegment.Style = DynaPlot.LineStyle.Solid, ColourNear(chart, 13, 20, Color.Red))
            Assert.False(ColourNear(chart, 13, 20, Color.Cyan))
            ' The rest of the curve stays cyan.
            Assert.True(ColourNear(chart, 19.5, 20, Color.Cyan))
        End Using
    End Sub

End Class
