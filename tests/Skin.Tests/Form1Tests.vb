Imports System.Drawing
Imports DynaPlot

Public Class Form1Tests

    ' The program writes its skins to ..\..\..\ of the current directory: keep them in a folder of their own.
    Private Shared Function ShownForm() As Skin.Form1
        ' With the current directory at SkinTests/a/b/c, ..\..\..\ resolves to SkinTests, so every
        ' test writes and reads its skins in the same folder.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "SkinTests", "a", "b", "c")
        IO.Directory.CreateDirectory(folder)
        ' Set before the form is created and shown, because loading the form writes the skins
        ' relative to this directory.
        Environment.CurrentDirectory = folder
        Dim form As New Skin.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Colours are compared by ARGB value because Color equality also compares names, so
    ''' Color.Black and an unnamed black would differ.
    ''' </summary>
    Private Shared Function Argb(color As Color) As Integer
        Return color.ToArgb()
    End Function

    <Fact>
    Public Sub LoadSavesThreeSkinsRestoresTheFirstAddsTwoCurvesAndAutoscales()
        Using form = ShownForm()
            Dim plot = form.DynaPlot1
            ' Different file contents show that three distinct skins were saved, not one skin
            ' three times.
            Assert.NotEqual(IO.File.ReadAllBytes("..\..\..\skin1.skn"), IO.File.ReadAllBytes("..\..\..\skin2.skn"))
            Assert.NotEqual(IO.File.ReadAllBytes("..\..\..\skin2.skn"), IO.File.ReadAllBytes("..\..\..\skin3.skn"))
            Assert.Equal(Argb(SystemColors.Control), Argb(plot.Chart.Background.Color))
            Assert.Equal(BorderType.Raised, plot.Chart.Border.Type)
            ' A black plot with a green first curve: the screen look that button 1 must bring back
            ' later.
            Assert.Equal(Argb(Color.Black), Argb(plot.Plot.Background.Color))
            Assert.Equal(2, plot.DataCurves.Count)
            Assert.Equal(400, plot.DataCurves(1).Curve.Length)
            Assert.Equal(Argb(Color.FromArgb(0, 255, 0)), Argb(plot.DataCurves(0).Curve.PenStyle.Color))
            Assert.True(plot.Legend.Show.State)
            ' Autoscaled to the curves: X from 0 by 0.06 for 400 points, Y within ±94.93.
            Assert.Equal(0.0, plot.Axes.XAxis.From, 6)
            ' 400 points from 0 in steps of 0.06 end at 399 * 0.06 = 23.94.
            Assert.Equal(23.94, plot.Axes.XAxis.To, 6)
            Assert.Equal(-94.934, plot.Axes.YAxis.From, 3)
            Assert.Equal(94.935, plot.Axes.YAxis.To, 3)
        End Using
    End Sub

    <Fact>
    Public Sub ColorPrinterLoadsTheBeigeSkinWithPlainBorders()
        Using form = ShownForm()
            ' PerformClick runs the Click handler synchronously, so the skin is already applied
            ' when the asserts run.
            form.LoadSkinButton2.PerformClick()
            Dim plot = form.DynaPlot1
            Assert.Equal(Argb(Color.Beige), Argb(plot.Chart.Background.Color))
            Assert.Equal(BorderType.Plain, plot.Plot.Border.Type)
            Assert.Equal(Argb(Color.White), Argb(plot.Plot.Background.Color))
            Assert.Equal(Argb(Color.Black), Argb(plot.DataCurves(0).Curve.PenStyle.Color))
            Assert.Equal(Argb(Color.Blue), Argb(plot.DataCurves(1).Curve.PenStyle.Color))
        End Using
    End Sub

    <Fact>
    Public Sub BlackAndWhitePrinterLoadsTheBlackPensOnWhite()
        Using form = ShownForm()
            form.LoadSkinButton3.PerformClick()
            Dim plot = form.DynaPlot1
            Assert.Equal(Argb(Color.White), Argb(plot.Chart.Background.Color))
            Assert.Equal(Argb(Color.Black), Argb(plot.Plot.Pens.XMajor.Color))
            Assert.Equal(4, plot.DataCurves(0).Curve.PenStyle.Width)
            Assert.Equal(Argb(Color.Black), Argb(plot.DataCurves(1).Curve.PenStyle.Color))
            Assert.Equal(LineStyle.Dot3, plot.DataCurves(1).Curve.PenStyle.Style)
        End Using
    End Sub

    <Fact>
    Public Sub ScreenBringsBackTheScreenLook()
        Using form = ShownForm()
            ' Loading the black-and-white skin first means the asserts can pass only if button 1
            ' really restores the screen look.
            form.LoadSkinButton3.PerformClick()
            form.LoadSkinButton1.PerformClick()
            Dim plot = form.DynaPlot1
            Assert.Equal(Argb(SystemColors.Control), Argb(plot.Chart.Background.Color))
            Assert.Equal(Argb(Color.Black), Argb(plot.Plot.Background.Color))
            Assert.Equal(Argb(Color.FromArgb(0, 128, 0)), Argb(plot.Plot.Pens.XMajor.Color))
            Assert.Equal(Argb(Color.FromArgb(0, 255, 0)), Argb(plot.DataCurves(0).Curve.PenStyle.Color))
        End Using
    End Sub

End Class
