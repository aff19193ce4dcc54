' Builds a twenty-point curve with a wide horizontal jump after point 10, splits its line into
' three segments, and makes the middle segment blink once a second. The load handler creates the
' curve and stores the middle segment in a field. The timer handler toggles that field's line
' style, so the timer starts only once the field is set.
Option Strict Off
Option Explicit On
Imports DynaPlot
Friend Class Form1
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

    Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Const HTMLTopicID As String = "212"

    Private SInvisible As Segment

	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        Dim C As Curve
        Dim I As Short

        Dim x(19) As Double, y(19) As Double
        I = 0
        Do While I <= 19
            x(I) = I
            ' Points after index 10 shift right by 5, so x jumps from 10 to 16.
            If I > 10 Then
                x(I) = x(I) + 5
            End If
            ' I And 2 is either 0 or 2, so y runs 0,0,20,20,… For example, I=3 gives 3 And 2 = 2,
            ' so y=20.
            y(I) = 10 * (I And 2)
            I = I + 1
        Loop
        With DynaPlot1.DataCurves.Add("C", x, y, -1, True)
            C = .Curve()
        End With
        With C
            .PointStyle = PointStyle.Cross
            .Segments.Add(Color.Cyan, 11, TransitionControl.LastPoint, 0, 0)
            ' The gap segment holds point 11, so the line over the jump from point 10 takes its pen.
            SInvisible = .Segments.Add(Color.Red, 1, TransitionControl.LastPoint, 0, 0)
            SInvisible.Style = LineStyle.Invisible
            .Segments.Add(Color.Cyan, -1, TransitionControl.LastPoint, 0, 0)
        End With
        ' Changing the height raises Resize, which lays out the plot and the button.
        SetBounds(Left, Top, Width, Height - 1)
        Timer1.Interval = 1000
        Timer1.Enabled = True
    End Sub

	Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' The plot fills the client area above the button, with one pixel between them.
		DynaPlot1.SetBounds(0, 0, ClientRectangle.Width, ClientRectangle.Height - HelpButton_Renamed.Height - 1)
		HelpButton_Renamed.Left = 0
		HelpButton_Renamed.Top = DynaPlot1.Height + 1
	End Sub

	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' Each tick flips the style, so the gap line is shown every other second.
		If SInvisible.Style = LineStyle.Invisible Then
			SInvisible.Style = LineStyle.Solid
		Else
			SInvisible.Style = LineStyle.Invisible
		End If
	End Sub
End Class
