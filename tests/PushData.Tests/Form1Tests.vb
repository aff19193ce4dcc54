''' <summary>
''' Checks the PushData form, whose timer shifts a 155-sample curve left by a block and fills the
''' end with new samples. Tests wait on the newest sample, index 154, and compare snapshots taken
''' with GetDataY before and after. The absolute time checkbox is driven through CheckState, and
''' Stop and Start through the command button. Each wait pumps messages so the timer keeps ticking
''' on the UI thread.
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' 155 samples times 0.125 divided by 15, about 1.2917: the X span the axis must keep, whether
    ''' absolute time moves it or unchecking resets it to start at 0.
    ''' </summary>
    Private Const History As Double = 155 * 0.125 / 15

    ' Lets the chart's timer tick until the condition holds or the time runs out.
    Private Shared Sub PumpUntil(condition As Func(Of Boolean), Optional milliseconds As Integer = 10000)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    <Fact>
    Public Sub EachTickPushesABlockAndScrollsTheOlderSamplesLeft()
        Using form As New PushData.Form1()
            form.Show()
            Dim curve = form.DynaPlot1.DataCurves(0).Curve
            ' Waits until data has reached the newest sample, which starts at zero.
            PumpUntil(Function() curve.YValue(154) <> 0)
            Dim before = curve.GetDataY(0, 155)
            PumpUntil(Function() curve.YValue(154) <> before(154))
            Dim after = curve.GetDataY(0, 155)
            Assert.Equal(155, curve.Length)
            ' Each tick shifts the samples left by a block of 15 (the check allows for a second
            ' tick before this one looks).
            Assert.True(Enumerable.Range(1, 2).Any(Function(ticks) Enumerable.Range(0, 155 - 15 * ticks).All(Function(i) after(i) = before(i + 15 * ticks))))
        End Using
    End Sub

    <Fact>
    Public Sub AbsoluteTimeMovesTheTimeAxisWithTheDataAndUncheckingResetsIt()
        Using form As New PushData.Form1()
            form.Show()
            Dim axis = form.DynaPlot1.Axes.XAxis
            Dim curve = form.DynaPlot1.DataCurves(0).Curve
            form.CheckAbsoluteTime.CheckState = CheckState.Checked
            ' Waits until From has advanced to at least 0.25, which shows that absolute time
            ' shifts the axis along with the data.
            PumpUntil(Function() axis.From >= 0.25)
            Assert.Equal(History, axis.To - axis.From, 9)
            Assert.Equal(axis.From, curve.OffsetX, 9)
            form.CheckAbsoluteTime.CheckState = CheckState.Unchecked
            Assert.Equal(0.0, axis.From)
            Assert.Equal(History, axis.To, 9)
            Assert.Equal(0.0, curve.OffsetX)
        End Using
    End Sub

    <Fact>
    Public Sub StopHaltsThePushingAndStartResumesIt()
        Using form As New PushData.Form1()
            form.Show()
            Dim curve = form.DynaPlot1.DataCurves(0).Curve
            PumpUntil(Function() curve.YValue(154) <> 0)
            form.Command1.PerformClick()
            Assert.Equal("Start", form.Command1.Text)
            Dim data = curve.GetDataY(0, 155)
            ' A condition that never holds turns this into a 400 ms wait that still handles timer
            ' messages, so any tick after Stop would change the data.
            PumpUntil(Function() False, 400)
            Assert.Equal(data, curve.GetDataY(0, 155))
            form.Command1.PerformClick()
            Assert.Equal("Stop", form.Command1.Text)
            PumpUntil(Function() curve.YValue(154) <> data(154))
            Assert.NotEqual(data(154), curve.YValue(154))
        End Using
    End Sub

End Class
