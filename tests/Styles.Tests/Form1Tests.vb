Imports DynaPlot

Public Class Form1Tests

    ' The sample loads its point bitmap from ..\..\..\dynaplot.bmp, as from its own output folder.
    Public Sub New()
        ' xUnit creates a new instance of the class for each test, so this runs before every test
        ' and points the current directory at the sample's output folder.
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Climbs up from the test's output folder to the first parent that holds 021_Styles; with
        ' no such folder the loop fails with an exception once Parent runs past the root.
        While Not IO.Directory.Exists(IO.Path.Combine(dir.FullName, "021_Styles"))
            dir = dir.Parent
        End While
        Environment.CurrentDirectory = IO.Path.Combine(dir.FullName, "021_Styles", "src", "bin", "Debug", "net48")
    End Sub

    ''' <summary>
    ''' Keeps the message loop running so the form's timer ticks are handled; a condition that never
    ''' holds turns it into a plain wait of the given seconds.
    ''' </summary>
    Private Shared Sub PumpUntil(condition As Func(Of Boolean), Optional seconds As Double = 10)
        Dim until = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
    End Sub

    ''' <summary>
    ''' Fetched again on every call, so the tests always see the chart's current first curve.
    ''' </summary>
    Private Shared Function Curve(form As Styles.Form1) As Curve
        Return form.DynaPlot1.DataCurves(0).Curve
    End Function

    ''' <summary>
    ''' Print draws the whole chart into an offscreen bitmap, so pixels can be checked without
    ''' capturing the screen; the caller disposes the bitmap.
    ''' </summary>
    Private Shared Function Render(plot As DynaPlot.DynaPlot) As Bitmap
        Dim image As New Bitmap(plot.Width, plot.Height)
        Using g = Graphics.FromImage(image)
            plot.Print(g)
        End Using
        Return image
    End Function

    <Fact>
    Public Sub TimerUpdatesTheSpectrumUntilStopIsClicked()
        Using form As New Styles.Form1()
            form.Show()
            Dim first = Curve(form).YValue(0)
            ' Waits for a tick to change the first value; if nothing changes within ten seconds,
            ' the assertion below fails.
            PumpUntil(Function() Curve(form).YValue(0) <> first)
            Assert.NotEqual(first, Curve(form).YValue(0))
            Assert.Equal(20, Curve(form).Length)

            form.Command1.PerformClick()
            Assert.Equal("Start", form.Command1.Text)
            Dim stopped = Curve(form).YValue(0)
            ' A 1.2 second wait after Stop; a tick still firing would change the first value.
            PumpUntil(Function() False, 1.2)
            Assert.Equal(stopped, Curve(form).YValue(0))
        End Using
    End Sub

    <Fact>
    Public Sub PointStyleComboDrawsThePointBitmap()
        Using form As New Styles.Form1()
            form.Show()
            ' Index 13 of the point style combo is Bitmap, and index 4 below is Box.
            form.Combo2.SelectedIndex = 13
            Assert.Equal(PointStyle.Bitmap, Curve(form).PointStyle)
            ' The ARGB value the rendered chart must show at point 10 once the bitmap point style
            ' is on.
            Dim placeholder = Color.FromArgb(&H30, &H60, &HD0).ToArgb()
            Using image = Render(form.DynaPlot1)
                ' Point 10's data coordinates are mapped to pixels, where its bitmap is drawn.
                Dim x = form.DynaPlot1.Axes.XAxis.PixelCoordinate(Curve(form).XValue(10))
                Dim y = form.DynaPlot1.Axes.YAxis.PixelCoordinate(Curve(form).YValue(10))
                Assert.Equal(placeholder, image.GetPixel(x, y).ToArgb())
            End Using
            form.Combo2.SelectedIndex = 4
            Assert.Equal(PointStyle.Box, Curve(form).PointStyle)
        End Using
    End Sub

    <Fact>
    Public Sub InterpolationComboSetsTheMethod()
        Using form As New Styles.Form1()
            form.Show()
            ' The form starts with Step interpolation; combo indices 0 and 1 select None and Line.
            Assert.Equal(InterpolationMethod.Step, Curve(form).InterpolationMethod)
            form.Combo3.SelectedIndex = 0
            Assert.Equal(InterpolationMethod.None, Curve(form).InterpolationMethod)
            form.Combo3.SelectedIndex = 1
            Assert.Equal(InterpolationMethod.Line, Curve(form).InterpolationMethod)
        End Using
    End Sub

    <Fact>
    Public Sub LineStyleCombosSetThePassAndFailPens()
        Using form As New Styles.Form1()
            form.Show()
            form.LinestyleCombo.SelectedIndex = 3
            Assert.Equal(LineStyle.DashDot, Curve(form).PenStyle.Style)
            ' The fail combo sets Penstyle2 only: the next line checks that the pass pen keeps the
            ' DashDot set through the other combo.
            form.LinestyleFailCombo.SelectedIndex = 5
            Assert.Equal(LineStyle.Invisible, Curve(form).Penstyle2.Style)
            Assert.Equal(LineStyle.DashDot, Curve(form).PenStyle.Style)
        End Using
    End Sub

    ' Picks the first offered colour that differs from the current one in the open colour
    ' dialog, as a click on its square does, then clicks OK; returns the colour picked.
    Private Shared Function PickInColourDialog(form As Form, clickButton As Button, current As Color) As Color
        ' Stays Empty if the timer never finds a dialog, which the caller's Assert.NotEqual
        ' catches.
        Dim picked As Color = Color.Empty
        ' A Windows Forms timer ticks on the UI thread, and it keeps ticking while a modal dialog
        ' opened by the click runs its own message loop, so the handler can reach that dialog.
        Dim timer As New System.Windows.Forms.Timer() With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                ' Any open form other than the test's form is taken to be the dialog.
                For Each open As Form In Application.OpenForms
                    If open Is form Then Continue For
                    ' Stopped before acting, so a later tick cannot run the handler again while
                    ' the dialog closes.
                    timer.Stop()
                    Dim squares = FindAll(open).Where(Function(c) c.GetType().Name = "SmallColorControl").ToList()
                    ' Takes the first square whose ARGB differs from the current colour, so a
                    ' change can be seen; First throws if every square matches.
                    Dim square = squares.First(Function(c) CType(c.GetType().GetProperty("InternalColor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(c), Color).ToArgb() <> current.ToArgb())
                    picked = CType(square.GetType().GetProperty("InternalColor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(square), Color)
                    ' Invokes the protected OnClick, as a mouse click would, to select the
                    ' square's colour in the dialog.
                    square.GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(square, New Object() {EventArgs.Empty})
                    ' Clicking OK closes the dialog, which lets clickButton.PerformClick below
                    ' return.
                    FindAll(open).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                    Exit For
                Next
            End Sub
        timer.Start()
        clickButton.PerformClick()
        timer.Dispose()
        Return picked
    End Function

    ''' <summary>
    ''' Depth-first: each control is followed by all of its descendants.
    ''' </summary>
    Private Shared Function FindAll(parent As Control) As IEnumerable(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In parent.Controls
            all.Add(child)
            all.AddRange(FindAll(child))
        Next
        Return all
    End Function

    <Fact>
    Public Sub ColourButtonsSetThePassAndFailColoursFromTheDialog()
        Using form As New Styles.Form1()
            form.Show()
            Dim pass = PickInColourDialog(form, form.ColorButton, Curve(form).PenStyle.Color)
            Assert.NotEqual(Color.Empty, pass)
            Assert.Equal(pass.ToArgb(), Curve(form).PenStyle.Color.ToArgb())
            Dim fail = PickInColourDialog(form, form.ColorFailButton, Curve(form).Penstyle2.Color)
            Assert.Equal(fail.ToArgb(), Curve(form).Penstyle2.Color.ToArgb())
            Assert.Equal(pass.ToArgb(), Curve(form).PenStyle.Color.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub StyleCheckboxesSetTheCurveStyle()
        Using form As New Styles.Form1()
            form.Show()
            ' Masks the curve style to the four flags the checkboxes drive, so other flags do not
            ' affect the comparison.
            Assert.Equal(CurveStyles.Band Or CurveStyles.FilledBand, Curve(form).Style And (CurveStyles.Band Or CurveStyles.FilledBand Or CurveStyles.Edge Or CurveStyles.BandsSeparated))
            ' Checkbox 0 clears Band, and checkboxes 2 and 3 add Edge and BandsSeparated, while
            ' FilledBand stays set.
            form._Check1_0.Checked = False
            form._Check1_2.Checked = True
            form._Check1_3.Checked = True
            Assert.Equal(CurveStyles.FilledBand Or CurveStyles.Edge Or CurveStyles.BandsSeparated, Curve(form).Style And (CurveStyles.Band Or CurveStyles.FilledBand Or CurveStyles.Edge Or CurveStyles.BandsSeparated))
            ' Toggles from whatever the start state is; the BandWidth flag and the band width box
            ' must both follow the checkbox.
            form._Check1_4.Checked = Not form._Check1_4.Checked
            Assert.Equal(form._Check1_4.Checked, (Curve(form).Style And CurveStyles.BandWidth) <> 0)
            Assert.Equal(form._Check1_4.Checked, form.BandWidthEdit.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BaseLineOptionsPickBaseLineBottomOrTop()
        Using form As New Styles.Form1()
            form.Show()
            Assert.Equal(CurveStyles.BandFromBottom, Curve(form).Style And (CurveStyles.BandFromBottom Or CurveStyles.BandFromTop))
            ' Option 2 selects BandFromTop and disables the base line box; option 0 below clears
            ' both band flags and enables the box again.
            form._Option1_2.Checked = True
            Assert.Equal(CurveStyles.BandFromTop, Curve(form).Style And (CurveStyles.BandFromBottom Or CurveStyles.BandFromTop))
            Assert.False(form.BaselineEdit.Enabled)
            form._Option1_0.Checked = True
            Assert.Equal(CType(0, CurveStyles), Curve(form).Style And (CurveStyles.BandFromBottom Or CurveStyles.BandFromTop))
            Assert.True(form.BaselineEdit.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BaseLineAndBandWidthBoxesMoveTheBaseLineAndSizeTheBars()
        Using form As New Styles.Form1()
            form.Show()
            ' Setting Text raises TextChanged as typing would; the new base line also becomes the
            ' Y of point 1 of the first tolerance curve.
            form.BaselineEdit.Text = "-5"
            Assert.Equal(-5.0, Curve(form).BaseLineY)
            Assert.Equal(-5.0, form.DynaPlot1.ToleranceCurves(0).Curve.YValue(1))
            form.BandWidthEdit.Text = "1.2"
            Assert.Equal(1.2, Curve(form).BandWidth)
            ' Text that does not parse is replaced with 1.4, and the band width becomes 1.4
            ' instead of staying at 1.2.
            form.BandWidthEdit.Text = "x"
            Assert.Equal("1.4", form.BandWidthEdit.Text)
            Assert.Equal(1.4, Curve(form).BandWidth)
        End Using
    End Sub

    <Fact>
    Public Sub BehindGridPutsTheCurveBehindTheGrid()
        Using form As New Styles.Form1()
            form.Show()
            form.BehindGrid.CheckState = CheckState.Checked
            Assert.True(Curve(form).DrawBehindGrid)
            form.BehindGrid.CheckState = CheckState.Unchecked
            Assert.False(Curve(form).DrawBehindGrid)
        End Using
    End Sub

    ' Mono's clipboard hands an image to other programs but not back to this one, so the test
    ' sees the copy by the text it replaces.
    <Fact>
    Public Sub RightClickOnTheFormCopiesTheChart()
        Using form As New Styles.Form1()
            form.Show()
            ' Lets queued messages be handled for 0.3 seconds before the clicks are raised.
            PumpUntil(Function() False, 0.3)
            ' OnMouseDown is protected, so it is invoked through reflection on the form, raising
            ' MouseDown as a real press would.
            Dim onMouseDown = GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' Known text on the clipboard: a left click must leave it in place, and a right click
            ' must replace it.
            Clipboard.SetText("before")
            onMouseDown.Invoke(form, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Assert.Equal("before", Clipboard.GetText())
            onMouseDown.Invoke(form, New Object() {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
            ' No text left on the clipboard means the copy replaced it.
            Assert.False(Clipboard.ContainsText())
        End Using
    End Sub

End Class
