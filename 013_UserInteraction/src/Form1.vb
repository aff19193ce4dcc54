Option Strict Off
Option Explicit On

Friend Class Form1
	Inherits System.Windows.Forms.Form

	'DynaPlot example that shows interactive control:
    'The second Y-Axis will be enabled/disabled by pressing
    '<Show Second Y-Axis>.
	Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
	Private Const HTMLTopicID As String = "214" 

	' Declare Dynaplot curves
	Dim C0 As DynaPlot.Curve
	Dim C1 As DynaPlot.Curve

	Private Sub EnableY1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EnableY1.CheckStateChanged
		' Relies on Option Strict Off. Unchecked (0) hides the second axis and gives the curve
		' axis 0; Checked (1) shows it and gives axis 1.
		DynaPlot1.Axes.Y1Axis.Visible = EnableY1.CheckState
		C1.YAxis = EnableY1.CheckState
	End Sub

	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Dim I As Short
		Dim X(399) As Double
		Dim Y(399) As Double

		' Make some plot data
		For I = 0 To 399
			' The amplitudes add, so X stays within -150 to 150.
			X(I) = 100 * Math.Sin(I * 0.05) + 50 * Math.Sin(I * 0.15)
			' Y spans -50 to 50, matching the Y1 range set below. 400 steps of 0.025 cover about
			' 1.6 cosine periods.
			Y(I) = 50 * Math.Cos(I * 0.025)
		Next I

        ' Add a parametric curve to plot
		C0 = DynaPlot1.DataCurves.AddParametric("Curve1", 1, 0.06, X, -1).Curve
		C0.PenStyle.Style = DynaPlot.LineStyle.Dot5
		C0.PenStyle.Width = 2

		C1 = DynaPlot1.DataCurves.AddParametric("Curve2", 1, 0.06, Y, -1).Curve
		C1.PenStyle.Width = 3

		' Keyboard focus to DynaPlot1 needed for receiving keystrokes
		DynaPlot1.Select()

        ' The scaling and positioning of the Y1 Axes is done manually.
        ' So we have to change position and ranges before calling SetOriginalScale()
        DynaPlot1.Axes.YAxis.From = -100
        DynaPlot1.Axes.Y1Axis.From = -50
        DynaPlot1.Axes.Y1Axis.To = 50

        ' Set some scale by calling SetOriginalScale 
        DynaPlot1.Axes.SetOriginalScale()

        ' Change the form height to trigger the Resize-Event manually
        SetBounds(Left, Top, Width, Height - 1)
    End Sub

    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Leaves room for the button height plus a 4-pixel gap below the plot. A client height of
        ' 393 and a button height of 25 give a 364-pixel plot.
        DynaPlot1.SetBounds(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height - HelpButton_Renamed.Height - 4)
        HelpButton_Renamed.Left = 0
        HelpButton_Renamed.Top = DynaPlot1.Height + 4
        EnableY1.Top = HelpButton_Renamed.Top
        EnableY1.Left = HelpButton_Renamed.Width + 4
    End Sub
	
    Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
        Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID) 
    End Sub
End Class
