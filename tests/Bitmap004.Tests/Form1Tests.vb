' 004 and 012 do the same jobs with their own image and unit: each test project compiles this file
' with a Sample module of its own that names the sample's folder, image, bitmap name and unit.
Public Class Form1Tests

    ' The program loads its ..\..\..\ image from its output folder, where run.sh starts it.
    Private Shared Function ShowForm() As Global.Bitmap.Form1
        Environment.CurrentDirectory = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../" & Sample.Folder & "/src/bin/Debug/net48")
        Dim form As New Global.Bitmap.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' A key as the focused chart receives it: WM_KEYDOWN through PreProcessMessage.
    Private Shared Sub Press(chart As Control, key As Keys)
        Dim msg = Message.Create(chart.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        chart.PreProcessMessage(msg)
    End Sub

    <Fact>
    Public Sub LoadAddsTheImageInBitmapModeWithTheUnitOnBothAxes()
        Using form = ShowForm()
            Assert.Equal(1, form.DynaPlot1.DataBitmaps.Count)
            Assert.Equal(Sample.BitmapName, form.DynaPlot1.DataBitmaps(0).Name)
            Assert.True(form.DynaPlot1.Axes.BitmapMode.State)
            Assert.True(form.Check1.Checked)
            Assert.Equal(Sample.Unit, form.DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.XUnit).Text)
            Assert.Equal(Sample.Unit, form.DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.YUnit).Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheImageIsDrawnAtItsPixelSizeFromTheDataOriginInBitmapMode()
        Using form = ShowForm()
            Dim chart = form.DynaPlot1
            Dim image As New Drawing.Bitmap(IO.Path.GetFullPath("../../../" & Sample.Image))
            Dim frame As New Drawing.Bitmap(chart.Width, chart.Height)
            Using g = Drawing.Graphics.FromImage(frame)
                chart.Print(g)
            End Using
            ' its lower left corner sits at data (0, 0)
            Dim x0 = chart.Axes.XAxis.PixelCoordinate(0), y0 = chart.Axes.YAxis.PixelCoordinate(0)
            Dim colour = image.GetPixel(0, 0).ToArgb()
            Assert.Equal(colour, frame.GetPixel(x0 + 2, y0 - 2).ToArgb())
            Assert.NotEqual(colour, frame.GetPixel(x0 - 3, y0 - 2).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub CheckboxSwitchesBitmapMode()
        Using form = ShowForm()
            ' CheckState as a click sets it: Mono's Checked setter raises no CheckStateChanged.
            form.Check1.CheckState = CheckState.Unchecked
            Assert.False(form.DynaPlot1.Axes.BitmapMode.State)
            form.Check1.CheckState = CheckState.Checked
            Assert.True(form.DynaPlot1.Axes.BitmapMode.State)
        End Using
    End Sub

    <Fact>
    Public Sub TheBKeyInTheChartSwitchesBitmapModeAndTheCheckboxFollows()
        Using form = ShowForm()
            Press(form.DynaPlot1, Keys.B)
            Assert.False(form.DynaPlot1.Axes.BitmapMode.State)
            Assert.False(form.Check1.Checked)
            Press(form.DynaPlot1, Keys.B)
            Assert.True(form.Check1.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub TheCursorDeltaTextGivesTheDistanceBetweenTheCursorsInTheUnit()
        Using form = ShowForm()
            Dim chart = form.DynaPlot1
            Dim text As String = Nothing
            AddHandler chart.NeedCursorDeltaText, Sub(s, e) text = e.CursorText
            chart.Cursors.Enable.State = True
            chart.Cursors.Move(0, 0)
            Press(chart, Keys.Tab)
            chart.Cursors.Move(3, 0.4)
            Assert.Equal("Distance =" & CStr(Math.Sqrt(3 * 3 + 0.4 * 0.4)) & " " & Sample.Unit, text)
        End Using
    End Sub

End Class
