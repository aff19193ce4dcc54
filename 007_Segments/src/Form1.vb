' Sets up a window showing one plot with five copies of the same square-wave data stacked
' vertically. Each copy gets six coloured segments that differ in how one segment hands over to
' the next. Form1_Load builds the data, the curves and their segments, then nudges the form's
' height. That nudge raises Resize, so Form1_Resize sizes the plot and places the controls below
' it. The help button and the log-scale checkbox act on the finished plot.
Option Strict Off
Option Explicit On
Friend Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Windows Forms needs a single-threaded apartment on the UI thread; the default instance from
	''' My.Forms becomes the main window.
	''' </summary>
	<System.STAThread()> Public Shared Sub Main()
		System.Windows.Forms.Application.Run(My.Forms.Form1)
	End Sub

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
	Private Const HTMLTopicID As String = "202"
	
	''' <summary>
	''' Each curve gets a fixed vertical offset so the five copies of the data share one Y range
	''' without overlapping.
	''' </summary>
	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim LastPointCurve As DynaPlot.Curve
        Dim HalfwayCurve As DynaPlot.Curve
        Dim NextSegmentCurve As DynaPlot.Curve
        Dim ExplicitCurve As DynaPlot.Curve
        Dim InvisibleCurve As DynaPlot.Curve
        Dim i As Short

		Dim LastPoint(19) As Double
		Dim Halfway(19) As Double
		Dim NextSegment(19) As Double
		Dim Explicit(19) As Double

		' i And 2 is either 0 or 2, so each value is 0.1 or 10.1 in runs of two. For example, i=3
		' gives 3 And 2 = 2, then 10*2/2 + 0.1 = 10.1, while i=4 gives 0.1.
		For i = 0 To 19
			LastPoint(i) = (10 * (i And &H2)) / 2 + 0.1
			Halfway(i) = LastPoint(i)
			NextSegment(i) = LastPoint(i)
			Explicit(i) = LastPoint(i)
		Next i

		With DynaPlot1
			.Axes.XAxis.From = 0.5
			' Offsets 10 to 110 plus wave heights up to 10.1 reach at most 120.1, so the top curve
			' fits under 135.
			.Axes.YAxis.From = 0
			.Axes.YAxis.To = 135

			LastPointCurve = .DataCurves.AddParametric("LastPoint", 1, 1, LastPoint, -1).Curve
			LastPointCurve.OffsetY = 110

			HalfwayCurve = .DataCurves.AddParametric("Halfway", 1, 1, Halfway, -1).Curve
			HalfwayCurve.OffsetY = 85

			NextSegmentCurve = .DataCurves.AddParametric("Next", 1, 1, NextSegment, -1).Curve
			NextSegmentCurve.OffsetY = 60

			ExplicitCurve = .DataCurves.AddParametric("Explicit", 1, 1, Explicit, -1).Curve
			ExplicitCurve.OffsetY = 35

			' Reuses the Explicit array, so this curve plots the same values as the Explicit
			' curve, only lower.
			InvisibleCurve = .DataCurves.AddParametric("Invisible", 1, 1, Explicit, -1).Curve
            InvisibleCurve.OffsetY = 10

            .Legend.Show.State = True
            End With

		' The same six-segment pattern is repeated on every curve, with only colours, line styles
		' and transition settings changed, so the curves can be compared row by row.
		With LastPointCurve
            .PointStyle = DynaPlot.PointStyle.Star
            With .Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
				.Style = DynaPlot.LineStyle.Dot
			End With

			With .Segments.Add(System.Drawing.Color.Blue, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
				.Style = DynaPlot.LineStyle.DashDot
			End With
			.Segments.Add(System.Drawing.Color.Lime, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Yellow, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Magenta, 4, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Lime, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
		End With

		With HalfwayCurve
			.PointStyle = DynaPlot.PointStyle.Star
			.Segments.Add(System.Drawing.Color.Blue, 2, DynaPlot.TransitionControl.HalfwayPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.HalfwayPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Blue, 2, DynaPlot.TransitionControl.HalfwayPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.HalfwayPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Blue, 4, DynaPlot.TransitionControl.HalfwayPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.HalfwayPoint, 0, 0)
		End With

		With NextSegmentCurve
			.PointStyle = DynaPlot.PointStyle.Star
			.Segments.Add(System.Drawing.Color.Yellow, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Yellow, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Yellow, 4, DynaPlot.TransitionControl.LastPoint, 0, 0)
			.Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
		End With

		' Only the ExplicitPoint segments pass non-zero values in the last two arguments; the
		' other curves pass 0, 0.
		With ExplicitCurve
            .PointStyle = DynaPlot.PointStyle.Star
            .Segments.Add(System.Drawing.Color.Yellow, 2, DynaPlot.TransitionControl.ExplicitPoint, 2.25, 3.5)
            .Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.ExplicitPoint, 4.75, 3.5)
            .Segments.Add(System.Drawing.Color.Yellow, 2, DynaPlot.TransitionControl.ExplicitPoint, 6.75, 5)
            .Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.ExplicitPoint, 8.25, 8.5)
            .Segments.Add(System.Drawing.Color.Yellow, 4, DynaPlot.TransitionControl.ExplicitPoint, 12.5, 6)
            .Segments.Add(System.Drawing.Color.Red, 2, DynaPlot.TransitionControl.ExplicitPoint, 14.5, 6)
        End With

		' Cyan dashed segments alternate with segments that reuse the curve's own pen colour.
		With InvisibleCurve
            .PointStyle = DynaPlot.PointStyle.Star

            With .Segments.Add(System.Drawing.Color.Cyan, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
                .Style = DynaPlot.LineStyle.Dash
            End With

            .Segments.Add(.PenStyle.Color, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)

            With .Segments.Add(System.Drawing.Color.Cyan, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)
                .Style = DynaPlot.LineStyle.Dash
            End With

            .Segments.Add(.PenStyle.Color, 2, DynaPlot.TransitionControl.LastPoint, 0, 0)

            With .Segments.Add(System.Drawing.Color.Cyan, 4, DynaPlot.TransitionControl.LastPoint, 0, 0)
                .Style = DynaPlot.LineStyle.Dash
            End With

            .Segments.Add(.PenStyle.Color, -1, DynaPlot.TransitionControl.LastPoint, 0, 0)

        End With

		' Changing the height raises Resize, so the layout in Form1_Resize runs after the curves
		' exist.
		SetBounds(Left, Top, Width, Height - 1)
	End Sub
	
	''' <summary>
	''' The plot fills the client area except for the help button's height plus one pixel. The
	''' button and checkbox then sit on one row just below the plot.
	''' </summary>
	Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		
		DynaPlot1.SetBounds(0, 0, ClientRectangle.Width, ClientRectangle.Height - HelpButton_Renamed.Height - 1)
		HelpButton_Renamed.Left = 0
		HelpButton_Renamed.Top = DynaPlot1.Height + 1
		LogXCheck.Top = HelpButton_Renamed.Top
		
	End Sub
	
	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		
		' Opens the compiled help file at the fixed topic for this example.
		Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)
		
	End Sub
	
	''' <summary>
	''' Only the X axis scale changes; the curve data stays the same.
	''' </summary>
	Private Sub LogXCheck_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LogXCheck.CheckStateChanged
		
		If LogXCheck.CheckState = CheckState.Checked Then
			DynaPlot1.Axes.XAxis.ScaleType = DynaPlot.ScaleType.Log
		Else
			DynaPlot1.Axes.XAxis.ScaleType = DynaPlot.ScaleType.Lin
		End If
		
	End Sub
End Class
