''' <summary>
''' Tests of a form with five linked charts and a synchronisation check box. Each test shows the
''' form and drives one chart by scrolling, zooming, autoscaling or simulated key presses. It then
''' asserts that the axes or cursors of the linked charts follow, or stay where they were while
''' synchronisation is off. ShowForm pumps the message loop so the form has loaded before any axis
''' is read. Press feeds a keydown message straight into a chart's key preprocessing.
''' </summary>
Public Class Form1Tests

    Private Shared Function ShowForm() As SynchronizedCharts.Form1
        Dim form As New SynchronizedCharts.Form1()
        form.Show()
        ' Twenty passes of DoEvents let the form's load and first paint messages run before the
        ' tests read any axis range.
        For i = 1 To 20
            Application.DoEvents()
        Next
        Return form
    End Function

    Private Shared Sub Press(chart As Control, key As Keys)
        ' &H100 is WM_KEYDOWN: the key code goes in wParam and lParam is zero.
        Dim msg = Message.Create(chart.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        ' Calling PreProcessMessage directly runs the control's key handling at once, without
        ' posting the message to the queue.
        chart.PreProcessMessage(msg)
    End Sub

    ''' <summary>
    ''' Both ends are compared, so a linked axis must match in position and in span, not only in its
    ''' start.
    ''' </summary>
    Private Shared Sub AssertSameRange(expected As DynaPlot.Axis, actual As DynaPlot.Axis)
        Assert.Equal(expected.From, actual.From)
        Assert.Equal(expected.To, actual.To)
    End Sub

    <Fact>
    Public Sub WithSynchronisationOnScrollingOrZoomingOneChartMovesTheLinkedAxes()
        Using form = ShowForm()
            Assert.Equal(CheckState.Checked, form.CheckSync.CheckState)
            form.DynaPlot1.Axes.XAxis.Scroll(250)
            ' After the scroll, the X axes of charts 2 and 5 must cover exactly the same range as
            ' chart 1's.
            Assert.Equal(250.0, form.DynaPlot1.Axes.XAxis.From)
            AssertSameRange(form.DynaPlot1.Axes.XAxis, form.DynaPlot2.Axes.XAxis)
            AssertSameRange(form.DynaPlot1.Axes.XAxis, form.DynaPlot5.Axes.XAxis)
            ' Chart3's Y axis drives chart1's Y axis back.
            form.DynaPlot3.Axes.ZoomIn(0, -4, 10, 4)
            Assert.Equal(-4.0, form.DynaPlot1.Axes.YAxis.From)
            Assert.Equal(4.0, form.DynaPlot1.Axes.YAxis.To)
            ' Chart4's Y axis drives chart3's Y1 axis and chart4's own Y1 axis.
            form.DynaPlot4.Axes.YAxis.Scroll(10)
            AssertSameRange(form.DynaPlot4.Axes.YAxis, form.DynaPlot3.Axes.Y1Axis)
            AssertSameRange(form.DynaPlot4.Axes.YAxis, form.DynaPlot4.Axes.Y1Axis)
        End Using
    End Sub

    <Fact>
    Public Sub AutoscaleOfALinkedChartGivesTheLinkedAxesTheRangeOfAllTheirData()
        Using form = ShowForm()
            form.DynaPlot1.Axes.AutoScale()
            ' Chart5's curve is the longest: 15 points 100 apart.
            Assert.Equal(0.0, form.DynaPlot1.Axes.XAxis.From)
            Assert.Equal(1400.0, form.DynaPlot1.Axes.XAxis.To)
            AssertSameRange(form.DynaPlot1.Axes.XAxis, form.DynaPlot2.Axes.XAxis)
            AssertSameRange(form.DynaPlot1.Axes.XAxis, form.DynaPlot5.Axes.XAxis)
            ' Chart 1's and chart 3's Y axes are linked as well, so the autoscale result reaches
            ' chart 3 too.
            AssertSameRange(form.DynaPlot1.Axes.YAxis, form.DynaPlot3.Axes.YAxis)
        End Using
    End Sub

    <Fact>
    Public Sub TheCursorSwitchedOnAndMovedInOneChartFollowsInTheChartsLinkedByX()
        Using form = ShowForm()
            ' The C key switches the cursor on, as the check on chart 2 confirms. Each Right press
            ' moves it, so its position is no longer zero and charts 2 and 5 must show the same X.
            Press(form.DynaPlot1, Keys.C)
            Press(form.DynaPlot1, Keys.Right)
            Press(form.DynaPlot1, Keys.Right)
            Assert.True(form.DynaPlot2.Cursors.Enable.State)
            Assert.NotEqual(0.0, form.DynaPlot1.Cursors.PositionX)
            Assert.Equal(form.DynaPlot1.Cursors.PositionX, form.DynaPlot2.Cursors.PositionX)
            Assert.Equal(form.DynaPlot1.Cursors.PositionX, form.DynaPlot5.Cursors.PositionX)
        End Using
    End Sub

    <Fact>
    Public Sub UncheckingSynchronisationLetsEachChartMoveAlone()
        Using form = ShowForm()
            ' Synchronisation is switched off before anything moves, and the saved From values are
            ' the baseline that none of the following calls may change.
            form.CheckSync.CheckState = CheckState.Unchecked
            Dim from2 = form.DynaPlot2.Axes.XAxis.From
            Dim from1 = form.DynaPlot1.Axes.YAxis.From
            Dim from4 = form.DynaPlot4.Axes.YAxis.From
            form.DynaPlot1.Axes.XAxis.Scroll(250)
            form.DynaPlot3.Axes.ZoomIn(0, -4, 10, 4)
            ' Chart 3's Y1 axis is the one chart 4's Y axis drives while linked; with linking off,
            ' chart 4's Y axis must keep its saved From.
            form.DynaPlot3.Axes.Y1Axis.Scroll(10)
            Assert.Equal(from2, form.DynaPlot2.Axes.XAxis.From)
            Assert.Equal(from2, form.DynaPlot5.Axes.XAxis.From)
            Assert.Equal(from1, form.DynaPlot1.Axes.YAxis.From)
            Assert.Equal(from4, form.DynaPlot4.Axes.YAxis.From)
        End Using
    End Sub

    <Fact>
    Public Sub AfterSynchronisationIsCheckedAgainTheOriginalScaleOfChart1ReachesTheLinkedCharts()
        Using form = ShowForm()
            ' O is pressed once with linking on, then chart 1 alone is zoomed to 100..300 by
            ' -4..4. After linking is rechecked, the second O must bring X back to From 0 and
            ' carry the linked ranges along.
            Press(form.DynaPlot1, Keys.O)
            form.CheckSync.CheckState = CheckState.Unchecked
            form.DynaPlot1.Axes.ZoomIn(100, -4, 300, 4)
            form.CheckSync.CheckState = CheckState.Checked
            Press(form.DynaPlot1, Keys.O)
            Assert.Equal(0.0, form.DynaPlot1.Axes.XAxis.From)
            AssertSameRange(form.DynaPlot1.Axes.XAxis, form.DynaPlot2.Axes.XAxis)
            AssertSameRange(form.DynaPlot1.Axes.XAxis, form.DynaPlot5.Axes.XAxis)
            AssertSameRange(form.DynaPlot1.Axes.YAxis, form.DynaPlot3.Axes.YAxis)
        End Using
    End Sub

End Class
