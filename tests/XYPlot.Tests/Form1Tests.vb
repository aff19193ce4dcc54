Imports DynaPlot

Public Class Form1Tests

    ' Lets the form load and paint.
    Private Shared Sub Pump(Optional milliseconds As Integer = 300)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    <Fact>
    Public Sub StartDrawsANewClosedEllipseInAllThreeChartsAndShowsTheMaskVerdict()
        Using form As New XYPlot.Form1()
            form.Show()
            Pump()
            ' After load, the XY chart must hold two masks of 21 points each.
            Assert.Equal(2, form.DynaPlot1.ToleranceCurves.Count)
            Assert.Equal(21, form.DynaPlot1.ToleranceCurves(0).Curve.Length)
            Dim curve = form.DynaPlot1.DataCurves(0).Curve
            Dim firstX = curve.XValue(3)
            form.Command1.PerformClick()
            Pump(100)
            ' Start must replace the curve: point 3 moves, and the curve has 11 points whose last
            ' repeats the first, closing the ellipse.
            Assert.NotEqual(firstX, curve.XValue(3))
            Assert.Equal(11, curve.Length)
            Assert.Equal(curve.XValue(0), curve.XValue(10))
            ' Voltage and current against time are the X and Y of the ellipse.
            Assert.Equal(curve.XValue(3), form.DynaPlot2.DataCurves(0).Curve.YValue(3))
            Assert.Equal(curve.YValue(3), form.DynaPlot3.DataCurves(0).Curve.YValue(3))
            ' The label is compared with the chart's own verdict, not with one recomputed here.
            Dim verdict = form.DynaPlot1.DataCurves(0).Verdict
            Assert.Equal(If(verdict, "Pass", "FAIL"), form.Label1.Text)
            Assert.Equal(If(verdict, Drawing.Color.Lime, Drawing.Color.Red), form.Label1.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub MovingTheCursorInATimeChartMovesTheXYCursorToThatSample()
        Using form As New XYPlot.Form1()
            form.Show()
            Pump()
            For i = 1 To 3
                ' Three cursor steps right in the voltage chart. The XY cursor must then sit at
                ' that sample's voltage as X and its current as Y.
                form.DynaPlot2.Action.CallActionFunction(ActionType.ScrollCursorRight)
            Next
            ' The linked current chart follows the voltage chart's time.
            Assert.Equal(form.DynaPlot2.Cursors.PositionX, form.DynaPlot3.Cursors.PositionX)
            Assert.Equal(form.DynaPlot2.Cursors.PositionY, form.DynaPlot1.Cursors.PositionX)
            Assert.Equal(form.DynaPlot3.Cursors.PositionY, form.DynaPlot1.Cursors.PositionY)
            ' Stepping in the current chart instead must keep the same mapping, so the XY cursor
            ' follows from either time chart.
            form.DynaPlot3.Action.CallActionFunction(ActionType.ScrollCursorLeft)
            Assert.Equal(form.DynaPlot2.Cursors.PositionY, form.DynaPlot1.Cursors.PositionX)
            Assert.Equal(form.DynaPlot3.Cursors.PositionY, form.DynaPlot1.Cursors.PositionY)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingTheCursorsOffInOneChartSwitchesThemOffInTheOthers()
        Using form As New XYPlot.Form1()
            form.Show()
            Pump()
            Assert.True(form.DynaPlot2.Cursors.Enable.State)
            Assert.True(form.DynaPlot3.Cursors.Enable.State)
            ' CursorOnOff toggles the state. Issued from chart 2 it must switch all three charts
            ' off, and issued from chart 1 it must switch them back on.
            form.DynaPlot2.Action.CallActionFunction(ActionType.CursorOnOff)
            Assert.False(form.DynaPlot1.Cursors.Enable.State)
            Assert.False(form.DynaPlot3.Cursors.Enable.State)
            form.DynaPlot1.Action.CallActionFunction(ActionType.CursorOnOff)
            Assert.True(form.DynaPlot2.Cursors.Enable.State)
        End Using
    End Sub

    <Fact>
    Public Sub ScaleChangesOfTheXYChartReachTheTimeCharts()
        Using form As New XYPlot.Form1()
            form.Show()
            Pump()
            ' Both time charts are moved before the XY chart's original scale is restored; the
            ' expected -110 and 11 show that the restore reaches them.
            form.DynaPlot2.Axes.YAxis.From = 0
            form.DynaPlot3.Axes.YAxis.To = 5
            form.DynaPlot1.Axes.RestoreOriginalScale()
            Assert.Equal(-110.0, form.DynaPlot2.Axes.YAxis.From)
            Assert.Equal(11.0, form.DynaPlot3.Axes.YAxis.To)
            ' The link also runs the other way: restoring chart 3 must put the XY chart's Y From
            ' back to -11.
            form.DynaPlot1.Axes.YAxis.From = -3
            form.DynaPlot3.Axes.RestoreOriginalScale()
            Assert.Equal(-11.0, form.DynaPlot1.Axes.YAxis.From)
        End Using
    End Sub

End Class
