' Shows five DynaPlot charts filled with random data, lays them out on a three-column grid, and
' links chosen axes while CheckSync is checked. Load builds the curves and then checks CheckSync,
' which raises CheckedChanged and calls EnableSync(True). Load ends by changing the form height,
' so Resize runs and places the charts and buttons. Unchecking the box calls EnableSync(False) on
' the same axis pairs.
Option Strict Off
Option Explicit On
Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm" 'Help file location without /bin folder!
	Private Const HTMLTopicID As String = "211" 'Help file topic ID
	
	
	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Upper bounds are inclusive, so y1(9) holds 10 values and y4(29) holds 30.
		Dim y1(9), y2(12), y3(24), y4(29), y5(19), y6(14) As Double
		
		Dim ii As Short
        Dim Curve As DynaPlot.DataCurve
		
		DynaPlot3.Axes.Y1Axis.Visible = True
		
		For ii = 0 To 9
			' Rnd() - 0.5 lies in [-0.5, 0.5), so this scale of 200 gives values in [-100, 100);
			' the smaller scales below give smaller ranges.
			y1(ii) = 200 * (Rnd() - 0.5)
		Next ii
		
		For ii = 0 To 12
			y2(ii) = 20 * (Rnd() - 0.5)
		Next ii
		
		For ii = 0 To 24
			y3(ii) = 200 * (Rnd() - 0.5)
		Next ii
		
		For ii = 0 To 29
			y4(ii) = 40 * (Rnd() - 0.5)
		Next ii
		
		For ii = 0 To 19
			y5(ii) = 40 * (Rnd() - 0.5)
		Next ii
		
		For ii = 0 To 14
			y6(ii) = 12 * (Rnd() - 0.5)
		Next ii
		
		'titles
		DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Chart1"
		DynaPlot2.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Chart2"
		DynaPlot3.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Chart3"
		DynaPlot4.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Chart4"
		DynaPlot5.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Chart5"
		
		DynaPlot1.DataCurves.AddParametric("C1", 0, 100, y1, -1)
		DynaPlot2.DataCurves.AddParametric("C2", 0, 100, y2, -1)
		DynaPlot5.DataCurves.AddParametric("C5", 0, 100, y6, -1)
        DynaPlot3.DataCurves.AddParametric("C3/0", 0, 1, y3, -1)
        DynaPlot4.DataCurves.AddParametric("C4", 0, 1, y5, -1)
		
		DynaPlot1.Axes.XAxis.From = 0
		DynaPlot1.Axes.XAxis.To = 1000
		
		DynaPlot2.Axes.YAxis.From = 0
		DynaPlot2.Axes.YAxis.To = 100
		
		DynaPlot1.Axes.SetOriginalScale()
		DynaPlot2.Axes.SetOriginalScale()
		DynaPlot3.Axes.SetOriginalScale()
		DynaPlot4.Axes.SetOriginalScale()
		DynaPlot5.Axes.SetOriginalScale()
		
        ' The second curve of chart 3 is added after the scales are set and is bound to the
        ' right-hand Y1 axis made visible above.
        Curve = DynaPlot3.DataCurves.AddParametric("C3/1", 0, 1, y4, -1)
		
        'use axis (1) for this curve (Y1 axis, right hand side)
        Curve.Curve.YAxis = 1
		
		DynaPlot4.Axes.Y1Axis.Visible = True
		
		'enable syncronisation
		CheckSync.CheckState = System.Windows.Forms.CheckState.Checked
		
		'update form size
		Me.SetBounds(Int(Me.Left), Int(Me.Top), Int(Me.Width), Int(Me.Height) - 1)
	End Sub
	
	''' <summary>
	''' The same state goes to every Synchronize call, so all five axis links are made or dropped
	''' together. Chart 4's Y and Y1 axes are both tied to chart 3's Y1 axis, and chart 2's Y axis
	''' stays independent.
	''' </summary>
	Private Sub EnableSync(ByVal state As Boolean)
		'1. synchronise chart1 X axis with chart2 and chart5 X axis
		DynaPlot1.Axes.XAxis.Synchronize(DynaPlot2.Axes.XAxis, state)
		DynaPlot1.Axes.XAxis.Synchronize(DynaPlot5.Axes.XAxis, state)
		
		'2. synchronise chart1 and chart3 Y axes
		DynaPlot1.Axes.YAxis.Synchronize(DynaPlot3.Axes.YAxis, state)
		
		'3. synchronise chart4 Y and Y1 axes with chart3 Y1 axis
		DynaPlot3.Axes.Y1Axis.Synchronize(DynaPlot4.Axes.YAxis, state)
		DynaPlot3.Axes.Y1Axis.Synchronize(DynaPlot4.Axes.Y1Axis, state)
	End Sub
	
	Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		
		
		'resize
		DynaPlot1.Top = 0
		DynaPlot3.Top = 0
		DynaPlot4.Top = 0
		
		' With Option Strict Off the Double quotient is rounded into the integer property: a width
		' of 901 gives 300.33, stored as 300.
		DynaPlot1.Width = Me.ClientRectangle.Width / 3
		DynaPlot2.Width = Me.ClientRectangle.Width / 3
		DynaPlot3.Width = Me.ClientRectangle.Width / 3
		DynaPlot4.Width = Me.ClientRectangle.Width / 3
		DynaPlot5.Width = Me.ClientRectangle.Width / 3
		
		DynaPlot1.Left = 0
		DynaPlot2.Left = 0
		DynaPlot5.Left = 0
		DynaPlot3.Left = Me.ClientRectangle.Width / 3
		' Chart 4 starts two thirds across: 2 * 901 / 3 = 600.67, stored as 601.
		DynaPlot4.Left = 2 * Me.ClientRectangle.Width / 3
		
		DynaPlot1.Height = Me.ClientRectangle.Height / 3
		DynaPlot2.Height = Me.ClientRectangle.Height / 3
		DynaPlot3.Height = Me.ClientRectangle.Height / 3
		DynaPlot4.Height = Me.ClientRectangle.Height / 3
		DynaPlot5.Height = Me.ClientRectangle.Height / 3
		
		' Charts 1, 2 and 5 stack down the left column, while charts 3 and 4 fill only the top row
		' of the other columns.
		DynaPlot2.Top = Me.ClientRectangle.Height / 3
		DynaPlot5.Top = 2 * Me.ClientRectangle.Height / 3
		
		' The help button sits at the bottom, one pixel right of the left column, and CheckSync
		' keeps a 10 pixel gap to its right.
		HelpButton_Renamed.Left = Me.ClientRectangle.Width / 3 + 1
		HelpButton_Renamed.Top = Me.ClientRectangle.Height - HelpButton_Renamed.Height
		CheckSync.Left = HelpButton_Renamed.Left + HelpButton_Renamed.Width + 10
		CheckSync.Top = HelpButton_Renamed.Top
	End Sub
	
	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		' The help file path is relative to the working directory and opens at the topic given by
		' HTMLTopicID.
		System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, System.Windows.Forms.HelpNavigator.TopicId, HTMLTopicID)
	End Sub
	
	Private Sub CheckSync_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSync.CheckedChanged
		EnableSync(CheckSync.CheckState = System.Windows.Forms.CheckState.Checked)
	End Sub
End Class
