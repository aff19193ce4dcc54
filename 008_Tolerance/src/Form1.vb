' Generates a noisy square-wave-like signal every half second, plots it as a DynaPlot data curve,
' and shows whether it passes between an upper and a lower tolerance curve. Form1_Load must build
' the tolerance curves before its first GetNewData call, because GetNewData reads Tu and the
' curve's verdict. The go flag, toggled by Command1 and read by Timer1_Tick, decides whether new
' data is generated on each tick.
Option Strict Off
Option Explicit On

Imports DynaPlot

Partial Friend Class Form1

    Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Private Const HTMLTopicID As String = "209"

    Private Const nNumSamples As Short = 500
    Private Const dFreq0 As Short = 1
    Private Const dAmplitude0 As Short = 50
    Private K As DataCurve
    Private Tu As ToleranceCurve, Tl As ToleranceCurve
    Private TuX(5) As Double, TuY(5) As Double, TlX(5) As Double, TlY(5) As Double
    Private go As Boolean, x(nNumSamples - 1) As Double, y(nNumSamples - 1) As Double

#Region "Form event handlers"
	
	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim nMargin As Double, dy As Double, dx As Double
        Dim yu0, xu0, yu1, xu1 As Double
		
		' With a margin of 40, dy 9 and dx 3, the upper Y points are -37, -31, 49, 49, -31, -37
		' and the lower ones are -43, -49, 31, 31, -49, -43. This gives a 12-wide band around ±40
		' at the ends and the middle.
		nMargin = 40
        dy = 9 : dx = dy / 3
		yu1 = nMargin + dy
		xu1 = nMargin + dx
		yu0 = nMargin - dy
		xu0 = nMargin - dx
		
        TuX(0) = 0.02
        TuX(1) = 0.2
        TuX(2) = 0.25
        TuX(3) = 0.75
        TuX(4) = 0.8
        TuX(5) = 0.97
        TuY(0) = -xu0
        TuY(1) = -yu0
        TuY(2) = yu1
        TuY(3) = yu1
        TuY(4) = -yu0
        TuY(5) = -xu0

        TlX(0) = 0.02
        TlX(1) = 0.25
        TlX(2) = 0.3
        TlX(3) = 0.7
        TlX(4) = 0.75
        TlX(5) = 0.98
        TlY(0) = -xu1
        TlY(1) = -yu1
        TlY(2) = yu0
        TlY(3) = yu0
        TlY(4) = -yu1
        TlY(5) = -xu1

        Tu = DynaPlot1.ToleranceCurves.Add("upper", TuX, TuY, -1, ToleranceType.Upper, True, False)
		Tl = DynaPlot1.ToleranceCurves.Add("lower", TlX, TlY, -1, ToleranceType.Lower, True, True)
        go = True

        GetNewData()
        DynaPlot1.Axes.AutoScale()
        DynaPlot1.Axes.SetOriginalScale()

        Timer1.Interval = 500 : Timer1.Enabled = True
		' Shrinking the height by one pixel raises Resize, so the controls are laid out once at
		' startup.
		Me.SetBounds(Me.Left, Me.Top, Me.Width, Me.Height - 1)
	End Sub
	
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        go = Not go
        If go Then Me.Command1.Text = "Stop" Else Me.Command1.Text = "Start"
    End Sub

    Private Sub GetNewData()
        Dim i, j As Short, r As Double, tmp, a As Double

        ' Each r mixes 39 parts of the previous value with one part of new noise (±25), giving
        ' slowly drifting noise.
        r = 0
        For j = 0 To nNumSamples - 1
            x(j) = (j + (Rnd() - 0.5)) / (nNumSamples - 1)
            r = (r * 39 + 50 * (Rnd() - 0.5)) / 40
            y(j) = r
            tmp = -1
            ' Odd harmonics 1 to 19 with alternating signs and amplitude 50/i form a square-wave
            ' series over one 500-sample period. At j=0 the sum is about -39, and at j=250 it is
            ' about +39, matching the tolerance band levels.
            For i = 1 To 20 Step 2
                y(j) = y(j) + tmp * dAmplitude0 / i * System.Math.Cos(6.283 * j * i * dFreq0 / nNumSamples)
                tmp = -tmp
            Next i
        Next j

        ' The curve is created on the first call only and its data is replaced afterwards. Start 0
        ' and step 0.002 span 0 to 0.998 for 500 samples.
        If DynaPlot1.DataCurves.Count = 0 Then
            K = DynaPlot1.DataCurves.AddParametric("Curve1", 0, 0.002, y, -1)
        Else
            K = DynaPlot1.DataCurves.Item(0)
            K.Curve.UpdateDataParametric(0, 0.002, y, -1)
        End If


        ' When Check1 is ticked, both tolerance curves move by the vertical distance from Tu to
        ' the data before the verdict is read.
        If Check1.CheckState = CheckState.Checked Then
            a = Tu.Curve.VerticalDistanceTo(K.Curve)
            DynaPlot1.ToleranceCurves.ShiftVertically(-a)
        End If

        If K.Verdict Then
            Label1.Text = "Pass"
            Label1.BackColor = System.Drawing.Color.Lime
        Else
            Label1.Text = "FAIL"
            Label1.BackColor = System.Drawing.Color.Red
        End If
    End Sub

#End Region

#Region "Window event handlers"
	
	
	Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Controls are placed right to left along the top, each 2 pixels apart, and the plot fills
		' the rest of the client area.
		Label1.Left = Me.ClientRectangle.Width - Label1.Width - 2
        Command1.Left = Label1.Left - Command1.Width - 2 : Command1.Height = Me.ClientRectangle.Height * 0.1
		HelpButton_Renamed.Height = Command1.Height : HelpButton_Renamed.Left = Command1.Left - HelpButton_Renamed.Width - 2
        Label1.Height = Command1.Height : Label1.Top = Command1.Top
        Check1.Left = HelpButton_Renamed.Left - Check1.Width - 2 : Check1.Top = Command1.Top


        DynaPlot1.Width = Me.ClientRectangle.Width - 4 : DynaPlot1.Left = 2
		DynaPlot1.Top = Label1.Top + Label1.Height + 5
		DynaPlot1.Height = Me.ClientRectangle.Height - DynaPlot1.Top
	End Sub

#End Region

#Region "Menu command handlers"

    Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
        Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If go Then
            GetNewData()
        End If
    End Sub
#End Region

End Class
