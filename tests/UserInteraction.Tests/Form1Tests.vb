''' <summary>
''' Tests of a single-chart form's keyboard keys, mouse wheel and second-Y-axis check box. Press
''' delivers a key and then pumps messages so any follow-on handlers run. Range packs an axis's two
''' ends into one array for a single comparison.
''' </summary>
Public Class Form1Tests

    ' A key as the focused chart receives it: WM_KEYDOWN through PreProcessMessage (no modifier held).
    Private Shared Sub Press(chart As Control, key As Keys)
        Dim msg = Message.Create(chart.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        chart.PreProcessMessage(msg)
        Application.DoEvents()
    End Sub

    Private Shared Function Range(axis As DynaPlot.Axis) As Double()
        Return {axis.From, axis.To}
    End Function

    <Fact>
    Public Sub TheChartTakesTheFocusAndItsKeysAndWheelActOnTheCurves()
        Using form As New UserInteraction.Form1()
            form.Show()
            Application.DoEvents()
            Dim chart = form.DynaPlot1
            Assert.True(chart.Focused)
            Press(chart, Keys.A)
            Dim y = chart.DataCurves(0).Curve.GetDataY(0, 400)
            Assert.Equal(1.0, chart.Axes.XAxis.From, 6)
            ' After A, the X axis must span the data: the expected end assumes 400 points starting
            ' at 1 and 0.06 apart, so 1 + 399 × 0.06 = 24.94. The Y axis must fit the data's
            ' minimum and maximum.
            Assert.Equal(1 + 399 * 0.06, chart.Axes.XAxis.To, 6)
            Assert.Equal({y.Min(), y.Max()}, Range(chart.Axes.YAxis))
            Press(chart, Keys.O)
            Assert.Equal({-11.0, 21.0, -100.0, 21.0}, {chart.Axes.XAxis.From, chart.Axes.XAxis.To, chart.Axes.YAxis.From, chart.Axes.YAxis.To})
            ' OnMouseWheel is protected, so reflection calls it with one wheel notch (delta 120)
            ' at pixel (100, 100). Y From must then rise above -100 while X stays at -11.
            GetType(Control).GetMethod("OnMouseWheel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(chart, {New MouseEventArgs(MouseButtons.None, 0, 100, 100, 120)})
            Assert.True(chart.Axes.YAxis.From > -100.0)
            Assert.Equal(-11.0, chart.Axes.XAxis.From)
        End Using
    End Sub

    <Fact>
    Public Sub ShowSecondYAxisShowsY1AndMovesCurve2OntoItAndBack()
        Using form As New UserInteraction.Form1()
            form.Show()
            form.EnableY1.CheckState = CheckState.Checked
            Assert.True(form.DynaPlot1.Axes.Y1Axis.Visible)
            ' Checking the box puts curve 2 on axis index 1, Y1; unchecking returns it to index 0.
            Assert.Equal(1, form.DynaPlot1.DataCurves(1).Curve.YAxis)
            form.EnableY1.CheckState = CheckState.Unchecked
            Assert.False(form.DynaPlot1.Axes.Y1Axis.Visible)
            Assert.Equal(0, form.DynaPlot1.DataCurves(1).Curve.YAxis)
        End Using
    End Sub

End Class
