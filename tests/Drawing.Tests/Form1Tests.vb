Public Class Form1Tests

    <Fact>
    Public Sub DrawEventDrawsAMagentaBoxInTheFiftyPixelTopMargin()
        Using form As New Global.Drawing.Form1()
            form.Show()
            Application.DoEvents()
            Dim chart = form.DynaPlot1.Chart
            Dim top = chart.OuterBoundary(DynaPlot.Edge.Top)
            ' The program asks for 50 pixels at least; texts that grow with the window may need more.
            Assert.InRange(chart.InnerBoundary(DynaPlot.Edge.Top) - top, 50, form.DynaPlot1.Height)
            ' Print paints the frame and raises DrawEvent with the same Graphics.
            Using picture As New Bitmap(form.DynaPlot1.Width, form.DynaPlot1.Height), g = Graphics.FromImage(picture)
                form.DynaPlot1.Print(g)
                Dim boxEdge = picture.GetPixel(chart.InnerBoundary(DynaPlot.Edge.Left) + 3, top)
                Assert.Equal(Color.Magenta.ToArgb(), boxEdge.ToArgb())
                Dim lineStart = picture.GetPixel(form.DynaPlot1.Axes.XAxis.PixelCoordinate(5), form.DynaPlot1.Axes.YAxis.PixelCoordinate(0))
                Assert.Equal(Color.Magenta.ToArgb(), lineStart.ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MovingTheCursorLeavesTheDrawEventLineOnTheScreen()
        Using form As New Global.Drawing.Form1()
            form.Show()
            Dim plot = form.DynaPlot1
            plot.Action.CallActionFunction(DynaPlot.ActionType.CursorOnOff)
            Application.DoEvents()
            Dim x = plot.Axes.XAxis.PixelCoordinate(5), y = plot.Axes.YAxis.PixelCoordinate(0)
            ' A click in the plot moves the cursor; only the cursor overlay reaches the screen.
            GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(plot, {New MouseEventArgs(MouseButtons.Left, 1, x - 40, y - 20, 0)})
            Assert.NotEqual(0.0, plot.Cursors.PositionX)
            Using shot As New Bitmap(1, 1), g = Graphics.FromImage(shot)
                g.CopyFromScreen(plot.PointToScreen(New Point(x, y)), Point.Empty, shot.Size)
                Assert.Equal(Color.Magenta.ToArgb(), shot.GetPixel(0, 0).ToArgb())
            End Using
        End Using
    End Sub

End Class
