Public Class Form1Tests

    ' Lets the chart's timer tick until the condition holds or the time runs out.
    Private Shared Sub PumpUntil(condition As Func(Of Boolean), Optional milliseconds As Integer = 10000)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    <Fact>
    Public Sub EachTickPatchesTheNextBlockAndTheMarkerSitsOnTheCurveAtTheWritePosition()
        Using form As New PatchData.Form1()
            form.Show()
            Dim marker = form.DynaPlot1.Markers(0)
            Dim startX = marker.PositionX
            PumpUntil(Function() marker.PositionX <> startX)
            ' Each tick moves the write position on by one block of 15 of the 300 samples.
            Assert.Equal(0.0, Math.Round(marker.PositionX * 300) Mod 15)
            ' After one full sweep the write position holds the previous sweep's data, not zero.
            PumpUntil(Function() marker.PositionY <> 0)
            Dim curve = form.DynaPlot1.DataCurves(0).Curve
            Assert.Equal(300, curve.Length)
            Dim index = CInt(Math.Round(marker.PositionX * 300))
            Assert.NotEqual(0.0, marker.PositionY)
            Assert.Equal(curve.YValue(index), marker.PositionY)
        End Using
    End Sub

    <Fact>
    Public Sub StopHaltsThePatchingAndStartResumesIt()
        Using form As New PatchData.Form1()
            form.Show()
            Dim marker = form.DynaPlot1.Markers(0)
            Dim curve = form.DynaPlot1.DataCurves(0).Curve
            PumpUntil(Function() marker.PositionX > 0)
            form.Command1.PerformClick()
            Assert.Equal("Start", form.Command1.Text)
            Dim stoppedAt = marker.PositionX
            Dim data = curve.GetDataY(0, 300)
            PumpUntil(Function() False, 300)
            Assert.Equal(stoppedAt, marker.PositionX)
            Assert.Equal(data, curve.GetDataY(0, 300))
            form.Command1.PerformClick()
            Assert.Equal("Stop", form.Command1.Text)
            PumpUntil(Function() marker.PositionX <> stoppedAt)
            Assert.NotEqual(stoppedAt, marker.PositionX)
        End Using
    End Sub

End Class
