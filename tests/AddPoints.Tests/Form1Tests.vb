''' <summary>
''' Shows the AddPoints form and pumps its message loop so the chart's timer ticks. It checks that
''' the single curve reaches 21 points and then drops back to 20, with the X axis starting at 0 and
''' the Y axis ending at 100.
''' </summary>
Public Class Form1Tests

    ' Lets the chart's timer tick until the condition holds or the time runs out.
    Private Shared Sub PumpUntil(condition As Func(Of Boolean), Optional seconds As Integer = 10)
        Dim until = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    <Fact>
    Public Sub TimerGrowsTheCurveToTwentyOnePointsAndShrinksItBack()
        Using form As New AddPoints.Form1()
            form.Show()
            PumpUntil(Function() form.DynaPlot1.DataCurves.Count = 1 AndAlso form.DynaPlot1.DataCurves(0).Curve.Length = 21)
            Assert.Equal(21, form.DynaPlot1.DataCurves(0).Curve.Length)
            ' Waits for the first tick that shortens the curve; the next line expects it to lose
            ' exactly one point.
            PumpUntil(Function() form.DynaPlot1.DataCurves(0).Curve.Length < 21)
            Assert.Equal(20, form.DynaPlot1.DataCurves(0).Curve.Length)
            Assert.Equal(0.0, form.DynaPlot1.Axes.XAxis.From)
            Assert.Equal(100.0, form.DynaPlot1.Axes.YAxis.To)
        End Using
    End Sub

End Class
