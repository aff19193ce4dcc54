''' <summary>
''' Tests of a timer-driven tolerance form. A timer replaces the signal curve of chart 1, and the
''' form judges it against an upper and a lower mask, showing Pass or FAIL in a coloured label. A
''' check box makes the masks float with the signal, and a button stops and restarts the run.
''' NextSignal snapshots the signal's Y values and pumps through PumpUntil until the second sample
''' changes, which is how the tests wait for a new signal. Inside recomputes the verdict on its own
''' by linear interpolation through ValueAt, so the label can be checked against it.
''' </summary>
Public Class Form1Tests

    Private Shared Sub PumpUntil(condition As Func(Of Boolean), Optional milliseconds As Integer = 3000)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        ' The loop ends when the condition holds or the time runs out, whichever comes first.
        ' Running out does not fail the test here; the later assertions do.
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    ' The value of a polyline at x (its x rising), or Nothing outside its x range.
    Private Shared Function ValueAt(c As DynaPlot.Curve, x As Double) As Double?
        ' Returns at the first segment whose ends bracket x. Example: points (0, 0) and (10, 20)
        ' give 0 + 20 × 5 / 10 = 10 at x = 5. If x lies outside the curve, or the curve has fewer
        ' than two points, no segment matches and Nothing comes back.
        For i = 0 To c.Length - 2
            If c.XValue(i) <= x AndAlso x <= c.XValue(i + 1) Then
                Return c.YValue(i) + (c.YValue(i + 1) - c.YValue(i)) * (x - c.XValue(i)) / (c.XValue(i + 1) - c.XValue(i))
            End If
        Next
        Return Nothing
    End Function

    ' Whether the signal lies below the upper and above the lower mask: both are polylines, so it is
    ' enough to compare them at every point of each.
    Private Shared Function Inside(chart As DynaPlot.DynaPlot) As Boolean
        ' Data curve 0 is taken as the signal, tolerance curve 0 as the upper mask and tolerance
        ' curve 1 as the lower mask.
        Dim signal = chart.DataCurves(0).Curve
        Dim upper = chart.ToleranceCurves(0).Curve, lower = chart.ToleranceCurves(1).Curve
        For Each mask In {upper, lower}
            Dim xs As New List(Of Double)
            For i = 0 To mask.Length - 1 : xs.Add(mask.XValue(i)) : Next
            ' Between adjacent x values from both curves, each curve is a straight line, so their
            ' difference is too and its extremes fall on these merged points.
            For i = 0 To signal.Length - 1 : xs.Add(signal.XValue(i)) : Next
            For Each x In xs
                Dim s = ValueAt(signal, x), m = ValueAt(mask, x)
                ' Points outside either curve's x range are skipped, so only the span both curves
                ' cover is judged.
                If s Is Nothing OrElse m Is Nothing Then Continue For
                If mask Is upper AndAlso s > m Then Return False
                If mask Is lower AndAlso s < m Then Return False
            Next
        Next
        Return True
    End Function

    Private Shared Function NextSignal(form As Form1) As Double()
        Dim signal = form.DynaPlot1.DataCurves(0).Curve
        Dim before = signal.GetDataY(0, signal.Length)
        PumpUntil(Function() signal.YValue(1) <> before(1))
        Return signal.GetDataY(0, signal.Length)
    End Function

    <Fact>
    Public Sub EachNewSignalIsJudgedPassOrFailAgainstTheMasks()
        ' Rnd(-1) followed by Randomize(8) reseeds the generator, so the random signals repeat
        ' from run to run and the 40-signal limit behaves the same each time.
        Rnd(-1) : Randomize(8)
        Using form As New Form1()
            form.Show()
            Assert.Equal(500, form.Timer1.Interval)
            ' The loaded interval of 500 ms is checked first, then shortened to 20 ms so each wait
            ' is brief.
            form.Timer1.Interval = 20
            Dim seen As New HashSet(Of String)
            For n = 1 To 40
                NextSignal(form)
                Assert.Equal(If(Inside(form.DynaPlot1), "Pass", "FAIL"), form.Label1.Text)
                Assert.Equal(If(form.Label1.Text = "Pass", Color.Lime, Color.Red), form.Label1.BackColor)
                seen.Add(form.Label1.Text)
                ' The loop stops as soon as both Pass and FAIL have appeared; the final assertion
                ' requires that to happen within 40 signals.
                If seen.Count = 2 Then Exit For
            Next
            Assert.Equal(2, seen.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheFloatingMaskFollowsTheSignal()
        Using form As New Form1()
            form.Show()
            form.Timer1.Interval = 20
            Dim upper = form.DynaPlot1.ToleranceCurves(0).Curve, lower = form.DynaPlot1.ToleranceCurves(1).Curve
            ' The gap between the masks at point 2 is taken before floating starts and must stay
            ' the same on every new signal.
            Dim gap = upper.YValue(2) - lower.YValue(2)
            form.Check1.CheckState = CheckState.Checked
            For n = 1 To 3
                NextSignal(form)
                ' The upper mask touches the signal, and the lower one keeps its distance below it.
                Assert.Equal(0.0, upper.VerticalDistanceTo(form.DynaPlot1.DataCurves(0).Curve), 9)
                Assert.Equal(gap, upper.YValue(2) - lower.YValue(2), 9)
            Next
            Assert.NotEqual(49.0, upper.YValue(2))
        End Using
    End Sub

    <Fact>
    Public Sub TheButtonStopsAndRestartsTheRun()
        Using form As New Form1()
            form.Show()
            form.Timer1.Interval = 20
            NextSignal(form)
            form.Command1.PerformClick()
            Assert.Equal("Start", form.Command1.Text)
            Dim signal = form.DynaPlot1.DataCurves(0).Curve
            Dim stopped = signal.GetDataY(0, signal.Length)
            ' A condition that is never true turns PumpUntil into a plain 200 ms pump, during
            ' which a running timer would have replaced the signal.
            PumpUntil(Function() False, 200)
            Assert.Equal(stopped, signal.GetDataY(0, signal.Length))
            form.Command1.PerformClick()
            Assert.Equal("Stop", form.Command1.Text)
            ' After the restart, NextSignal waits for a fresh signal, and its values must differ
            ' from the snapshot taken while stopped.
            Assert.NotEqual(stopped, NextSignal(form))
        End Using
    End Sub

End Class
