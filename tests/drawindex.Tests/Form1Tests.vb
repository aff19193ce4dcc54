''' <summary>
''' Tests of a form that draws four overlapping filled squares, whose draw order comes from each
''' curve's DrawIndex. Forward and back buttons rotate the order, and two combo boxes set one
''' curve's index. Render prints the chart into an off-screen bitmap so ColourAt can read the pixel
''' under a data point, which shows which square lies on top.
''' </summary>
Public Class Form1Tests

    Private Shared Function Render(plot As DynaPlot.DynaPlot) As Bitmap
        Dim image As New Bitmap(plot.Width, plot.Height)
        Using g = Graphics.FromImage(image)
            plot.Print(g)
        End Using
        Return image
    End Function

    ' The colour of the chart at a data point.
    Private Shared Function ColourAt(plot As DynaPlot.DynaPlot, x As Double, y As Double) As Integer
        ' A fresh image is rendered on each call, so the pixel reflects the current draw order.
        Using image = Render(plot)
            Return image.GetPixel(plot.Axes.XAxis.PixelCoordinate(x), plot.Axes.YAxis.PixelCoordinate(y)).ToArgb()
        End Using
    End Function

    Private Shared Function DrawIndices(form As drawindex.Form1) As Integer()
        ' Reads the DrawIndex of curves 0 to 3, in curve order.
        Return Enumerable.Range(0, 4).Select(Function(i) form.DynaPlot1.DataCurves(i).Curve.DrawIndex).ToArray()
    End Function

    <Fact>
    Public Sub FourFilledSquaresOverlapInDrawOrder()
        Using form As New drawindex.Form1()
            form.Show()
            ' All four overlap around the origin, where the last drawn (Aqua) lies on top.
            Assert.Equal(Color.Aqua.ToArgb(), ColourAt(form.DynaPlot1, 0, 0))
            Assert.Equal(Color.Green.ToArgb(), ColourAt(form.DynaPlot1, 2, 2))
            Assert.Equal(Color.Yellow.ToArgb(), ColourAt(form.DynaPlot1, -2, -2))
        End Using
    End Sub

    <Fact>
    Public Sub ForwardAndBackRotateTheDrawOrder()
        Using form As New drawindex.Form1()
            form.Show()
            form.FwdButton.PerformClick()
            ' After one forward step, curve 1 holds index 4, its green square lies on top at the
            ' origin, and the combo shows 4.
            Assert.Equal({4, 1, 2, 3}, DrawIndices(form))
            Assert.Equal(Color.Green.ToArgb(), ColourAt(form.DynaPlot1, 0, 0))
            Assert.Equal("4", form.DrawIndexCombo.Text)
            form.BackButton.PerformClick()
            form.BackButton.PerformClick()
            ' The first back step undoes the forward one and the second rotates the other way,
            ' giving curve 3 index 4, so yellow is on top.
            Assert.Equal({2, 3, 4, 1}, DrawIndices(form))
            Assert.Equal(Color.Yellow.ToArgb(), ColourAt(form.DynaPlot1, 0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub CurveAndDrawIndexCombosSetOneCurvesIndex()
        Using form As New drawindex.Form1()
            form.Show()
            form.CurveCombo.SelectedIndex = 1
            ' Selecting the second curve shows its index, 2. Choosing item 3 (index 4) moves it to
            ' 4 and shifts the ones above down, giving {1, 4, 2, 3} with blue on top.
            Assert.Equal("2", form.DrawIndexCombo.Text)
            form.DrawIndexCombo.SelectedIndex = 3
            Assert.Equal({1, 4, 2, 3}, DrawIndices(form))
            Assert.Equal(Color.Blue.ToArgb(), ColourAt(form.DynaPlot1, 0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub MarkersShowEachCurvesDrawIndexInItsCorner()
        Using form As New drawindex.Form1()
            form.Show()
            form.FwdButton.PerformClick()
            Assert.Equal({"4", "1", "2", "3"}, Enumerable.Range(0, 4).Select(Function(i) form.DynaPlot1.Markers(i).Name).ToArray())
            ' The Green marker at (3, 3) writes its text into the square, below and left of it.
            Using image = Render(form.DynaPlot1)
                Dim x = form.DynaPlot1.Axes.XAxis.PixelCoordinate(3)
                Dim y = form.DynaPlot1.Axes.YAxis.PixelCoordinate(3)
                Dim black = 0
                ' Pixel Y grows downward, so this 13 × 13 box lies 2 to 14 pixels left of and
                ' below the marker point. More than five black pixels there counts as text.
                For px = x - 14 To x - 2
                    For py = y + 2 To y + 14
                        If image.GetPixel(px, py).ToArgb() = Color.Black.ToArgb() Then black += 1
                    Next
                Next
                Assert.True(black > 5)
            End Using
        End Using
    End Sub

End Class
