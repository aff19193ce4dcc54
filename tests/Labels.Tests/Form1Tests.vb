''' <summary>
''' Drives the Labels form's annotation combo and centre checkbox by setting the controls directly,
''' then reads back the X axis labels the chart computed. Pick is the common path: it selects a
''' combo entry, forces a paint and snapshots the label texts, so labels are read only after the
''' chart has laid them out. Numeric labels are checked against their own tick positions rather than
''' fixed strings, because the tick step depends on the plot's width. The time test moves the axis
''' window itself and rebuilds each expected text from the label's position.
''' </summary>
Public Class Form1Tests

    ' Picks a method in the combo, lets the chart paint and returns the texts of the X labels.
    Private Shared Function Pick(form As Labels.Form1, method As String) As List(Of String)
        ' A name missing from the combo makes IndexOf return -1, which clears the selection
        ' instead of picking a method.
        form.MethodCombo.SelectedIndex = form.MethodCombo.Items.IndexOf(method)
        ' Refresh paints at once, so the labels read below belong to the newly picked method.
        form.DynaPlot1.Refresh()
        Application.DoEvents()
        Dim texts As New List(Of String)
        For i = 0 To form.DynaPlot1.Axes.XAxis.Labels.Count - 1
            texts.Add(form.DynaPlot1.Axes.XAxis.Labels(i).Text)
        Next
        Return texts
    End Function

    ' Asserts that each X label reads as the number of its tick in the unit, followed by the suffix: a
    ' rule that holds whatever tick step the plot's width gives.
    Private Shared Sub AssertEachLabelReadsItsTick(axis As DynaPlot.Axis, suffix As String, unit As Double)
        Assert.NotEqual(0, axis.Labels.Count)
        For i = 0 To axis.Labels.Count - 1
            Dim text = axis.Labels(i).Text
            Assert.EndsWith(suffix, text)
            ' For example, "0.2k" loses its suffix, 0.2 is parsed invariantly, and 0.2 times 1000
            ' gives 200, which must equal the tick position to six decimal places.
            Assert.Equal(axis.Labels(i).Position, unit * Double.Parse(text.Substring(0, text.Length - suffix.Length), Globalization.CultureInfo.InvariantCulture), 6)
        Next
    End Sub

    <Fact>
    Public Sub TheComboPutsEachAnnotationMethodOnTheXAxis()
        Using form As New Labels.Form1()
            form.Show()
            Application.DoEvents()
            Assert.Equal(14, form.MethodCombo.Items.Count)
            Pick(form, "Auto")
            AssertEachLabelReadsItsTick(form.DynaPlot1.Axes.XAxis, "", 1)
            ' Engineering: X runs to 1500, so the labels are in thousands, e.g. 200 reads "0.2k".
            Pick(form, "Engineering")
            Assert.Equal(DynaPlot.AnnotationType.Engineering, form.DynaPlot1.Axes.XAxis.Annotation)
            AssertEachLabelReadsItsTick(form.DynaPlot1.Axes.XAxis, "k", 1000)
            Assert.Equal({"One", "Two", "Three", "Four"}, Pick(form, "Arbitrary Text").ToArray())
            Assert.Contains("0xC0", Pick(form, "Hex numbers"))
            Dim times = Pick(form, "Time")
            Assert.NotEmpty(times)
            Assert.All(times, Sub(t) Assert.Matches("^\d\d:\d\d:\d\d$", t))
            Assert.All(Pick(form, "Date/Time"), Sub(t) Assert.Contains(vbCr, t))
            Assert.Equal(201, Pick(form, "Ruler").Count)
            Assert.Equal(DynaPlot.TickMark.Long, form.DynaPlot1.Axes.XAxis.Labels(0).TickMark)
            Assert.Contains("150" & vbCrLf & "one hundred" & vbCrLf & "and fifty", Pick(form, "Multiline"))
            Dim custom = Pick(form, "Custom Priority")
            Assert.Equal(121, custom.Count)
            Assert.True(form.DynaPlot1.Axes.XAxis.Labels(8).Priority)
            Assert.False(form.DynaPlot1.Axes.XAxis.Labels(9).Priority)
            Assert.Equal("Custom Priority", form.DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.X).Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheCheckboxCentresTheXLabels()
        Using form As New Labels.Form1()
            form.Show()
            Application.DoEvents()
            Assert.True(form.DynaPlot1.Axes.XAxis.LabelsCenterAligned)
            form.CheckCenterAligned.Checked = False
            Assert.False(form.DynaPlot1.Axes.XAxis.LabelsCenterAligned)
        End Using
    End Sub

    <Fact>
    Public Sub EachTimeLabelShowsTheWholeSecondOfItsTick()
        Using form As New Labels.Form1()
            form.Show()
            Application.DoEvents()
            Pick(form, "Time")
            ' The window the combo sets, moved to a fixed ten minutes from 13:58:00.
            Dim axis = form.DynaPlot1.Axes.XAxis
            ' Axis values are in days, so DateTime ticks are divided by TicksPerDay; one minute is
            ' 1 / (24 * 60) of a day on the next line.
            axis.From = New DateTime(2026, 12, 15, 13, 58, 0).Ticks / TimeSpan.TicksPerDay
            axis.To = axis.From + 10 / (24 * 60)
            form.DynaPlot1.Refresh()
            Application.DoEvents()
            Assert.NotEqual(0, axis.Labels.Count)
            For i = 0 To axis.Labels.Count - 1
                ' Days times 86400 gives seconds, which are rounded to a whole second and turned
                ' back into ticks; the label must show that time in the invariant "T" form,
                ' HH:mm:ss.
                Dim second = Math.Round(axis.Labels(i).Position * 24 * 3600) * TimeSpan.TicksPerSecond
                Assert.Equal(New DateTime(CLng(second)).ToString("T", Globalization.CultureInfo.InvariantCulture), axis.Labels(i).Text)
            Next
        End Using
    End Sub

End Class
