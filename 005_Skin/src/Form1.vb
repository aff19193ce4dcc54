' On load, the form writes three chart appearance files by saving the control's current look,
' changing borders, colors and pens, then saving again. Each later file therefore keeps the
' earlier changes unless a later setting overrides them. The form then restores the first file,
' plots two computed curves, shows the legend and rescales the axes. Three buttons reload a saved
' appearance at runtime, and a fourth opens a help topic.
Option Strict Off
Option Explicit On

Friend Class Form1
	Inherits System.Windows.Forms.Form

	Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
	Const HTMLTopicID As String = "215"

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	<STAThread()> Public Shared Sub Main()
		Application.Run(My.Forms.Form1)
	End Sub

	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' This save runs before any setting below changes, so skin1 holds the control's starting
		' appearance.
		DynaPlot1.SaveSkin("..\..\..\skin1.skn")
		DynaPlot1.Chart.Background.Color = System.Drawing.Color.Beige
		DynaPlot1.Chart.Border.Color = System.Drawing.Color.Black
		DynaPlot1.Chart.Border.Type = 3
		DynaPlot1.Chart.Border.MaxWidth = 2
		DynaPlot1.Plot.Border.Type = 3
		DynaPlot1.Plot.Border.MaxWidth = 1
		DynaPlot1.Plot.Border.Color = System.Drawing.Color.Black
		DynaPlot1.Plot.Background.Color = System.Drawing.Color.White
		DynaPlot1.Chart.TextDescriptor.Item(10).BackgroundColor = System.Drawing.Color.White
		DynaPlot1.DataCurves.PenStyles.Item(0).Color = System.Drawing.Color.Black
		DynaPlot1.DataCurves.PenStyles.Item(1).Color = System.Drawing.Color.Blue
		' skin2 holds the beige background, black borders and the black and blue pens set above.
		DynaPlot1.SaveSkin("..\..\..\skin2.skn")
		DynaPlot1.Chart.Background.Color = System.Drawing.Color.White
		DynaPlot1.DataCurves.PenStyles.Item(1).Color = System.Drawing.Color.Black
		DynaPlot1.DataCurves.PenStyles.Item(0).WidthSizingFactor = 10000
		DynaPlot1.DataCurves.PenStyles.Item(0).Width = 4
		DynaPlot1.DataCurves.PenStyles.Item(1).Style = 7
		DynaPlot1.Plot.Pens.XMajor.Color = System.Drawing.Color.Black
		DynaPlot1.Plot.Pens.XMinor.Color = System.Drawing.Color.Black
		DynaPlot1.Plot.Pens.YMajor.Color = System.Drawing.Color.Black
		DynaPlot1.Plot.Pens.YMinor.Color = System.Drawing.Color.Black
		' skin3 keeps every change made since load, with white replacing beige and the wider pen
		' and black grid pens added.
		DynaPlot1.SaveSkin("..\..\..\skin3.skn")

		' Reloading skin1 undoes the edits above, so the form opens with the starting look.
		DynaPlot1.LoadSkin("..\..\..\skin1.skn")

		Dim I As Short
		' Upper bound 399 gives 400 points, indices 0 to 399.
		Dim X(399), Y(399) As Double
		For I = 0 To 399
			' At I = 0 both sines are 0, so X(0) = 0, while the cosine below gives Y(0) = 50.
			X(I) = 80 * Math.Sin(I * 0.05) + 50 * Math.Sin(I * 0.15)
			Y(I) = 50 * Math.Cos(I * 0.025)
		Next I
		DynaPlot1.DataCurves.AddParametric("Curve1", 0, 0.06, X, - 1)
		DynaPlot1.DataCurves.AddParametric("Curve2", 0, 0.06, Y, - 1)
		DynaPlot1.Legend.Show.State = True
		' Autoscaling runs after both curves are added, so the axis ranges account for both.
		DynaPlot1.Axes.AutoScale()
	End Sub

	Private Sub LoadSkinButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LoadSkinButton1.Click
		DynaPlot1.LoadSkin("..\..\..\skin1.skn")
	End Sub

	Private Sub LoadSkinButton2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LoadSkinButton2.Click
		DynaPlot1.LoadSkin("..\..\..\skin2.skn")
	End Sub

	Private Sub LoadSkinButton3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LoadSkinButton3.Click
		DynaPlot1.LoadSkin("..\..\..\skin3.skn")
	End Sub

	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)
	End Sub

End Class
