#Region "Imports statements"

Imports DynaPlot

#End Region

'************************************************************************************
' Form1: main form for the Tolerance3 demo
'
'
' Purpose of this demo:
' - show the basic DynaPlot functions for plotting a number of curves
' - show a simple example of tolerance usage and of automatic transformation
'   (dragging the mask)
'************************************************************************************
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    '------------------------------------------------------------------------------------
    'Help constants
    '------------------------------------------------------------------------------------
    Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Private Const HTMLTopicID As String = "219"

    '------------------------------------------------------------------------------------
    'Constants
    '------------------------------------------------------------------------------------
    Const nNumSamples As Short = 500
    Const dFreq0 As Short = 1
    Const dAmplitude0 As Short = 50

    '------------------------------------------------------------------------------------
    'Curve and tolerance constants
    '------------------------------------------------------------------------------------
    Dim K As DataCurve
    Dim Tu As ToleranceCurve
    Dim Tl As ToleranceCurve
    Dim TuX(5) As Double, TuY(5) As Double
    Dim TlX(5) As Double, TlY(5) As Double

    '------------------------------------------------------------------------------------
    'Controls the main loop (in spite of its name ;-)
    '------------------------------------------------------------------------------------
    Dim go As Boolean

    '------------------------------------------------------------------------------------
    'Variables used when getting new data
    '------------------------------------------------------------------------------------
    Dim x(499) As Double, y(499) As Double

    ' Startup of the program
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim aa As Double, bb As Double, cc As Double, dd As Double, ee As Double, ff As Double

        '
        ' Initial settings
        '
        Timer1.Interval = 500
        Timer1.Enabled = True

        '
        ' Initial tolerance setup
        '
        ee = 40#
        ff = 9#
        ' Mask band centred on 40 with half-width 9: dd=49, cc=43, bb=31, aa=37. In the middle
        ' (x 0.3..0.7) the curve must lie between 31 and 49; near the ends, between about -49
        ' and -31.
        dd = ee + ff
        cc = ee + ff / 3#
        bb = ee - ff
        aa = ee - ff / 3#
        TuX(0) = 0.02 : TuX(1) = 0.2 : TuX(2) = 0.25 : TuX(3) = 0.75 : TuX(4) = 0.8 : TuX(5) = 0.97
        TuY(0) = -aa : TuY(1) = -bb : TuY(2) = dd : TuY(3) = dd : TuY(4) = -bb : TuY(5) = -aa
        TlX(0) = 0.02 : TlX(1) = 0.25 : TlX(2) = 0.3 : TlX(3) = 0.7 : TlX(4) = 0.75 : TlX(5) = 0.98
        TlY(0) = -cc : TlY(1) = -dd : TlY(2) = bb : TlY(3) = bb : TlY(4) = -dd : TlY(5) = -cc

        Tu = DynaPlot1.ToleranceCurves.Add("upper", TuX, TuY, -1, ToleranceType.Upper, True, False)
        Tu.Decoration = False
        Tu.Curve.Style = CurveStyles.Edge
        Tu.Curve.PenStyle.Color = System.Drawing.Color.Aqua
        Tu.Curve.DrawBehindGrid = True
        Tl = DynaPlot1.ToleranceCurves.Add("lower", TlX, TlY, -1, ToleranceType.Lower, True, True)
        Tl.Decoration = False
        Tl.Curve.Style = CurveStyles.FilledBand Or CurveStyles.BandFromBottom
        Tl.Curve.PenStyle.Color = System.Drawing.Color.Aqua
        Tl.Curve.DrawBehindGrid = True

        '
        ' Start the main loop
        '
        go = True
        ' Tu must exist before this call because the floating-mask branch uses it, and the
        ' data must exist before AutoScale so the axes fit the curve.
        GetNewData()

        '
        ' Let DynaPlot rescale everything as desired, and shrink
        ' the form slightly to provoke the recalculation of data in all of the subwindows
        '
        DynaPlot1.Axes.AutoScale()
        ' The height drops by one pixel each time the form loads.
        Me.SetBounds(Me.Left, Me.Top, Me.Width, Me.Height - 1)
    End Sub


    '
    ' On-the-fly update of the screen
    '
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        ' The timer keeps running; this flag only decides whether a tick fetches new data.
        go = Not go
        If go Then Command1.Text = "Stop" Else Command1.Text = "Start"
    End Sub

    '
    ' Generate new data
    '
    Private Sub GetNewData()
        Dim t As Double, i As Short, s As Double, ph As Short, dDeltaY As Double

        '
        ' Start off the section that updates data: first,
        ' create new data
        '

        '
        ' Create a "nice" (smooth) curve
        '
        t = 0
        For i = 0 To nNumSamples - 1
            x(i) = (i + (Rnd(1) - 0.5)) / (nNumSamples - 1)
            ' Running average: each sample keeps 29/30 of the previous value and adds 1/30 of
            ' noise in -25..+25, so the offset wanders slowly instead of jumping.
            t = (t * 29 + dAmplitude0 * (Rnd(1) - 0.5)) / 30
            y(i) = t
            s = -1
            For ph = 1 To 20 Step 2
                ' Odd harmonics 1..19 with alternating sign approximate a square wave of
                ' height 50*pi/4, about 39: near -39 at both ends and +39 in the middle, which
                ' is what the mask around 40 expects. 6.283 approximates 2*pi, so dFreq0=1
                ' gives one period over the 500 samples.
                y(i) = y(i) + s * dAmplitude0 / ph * System.Math.Cos(6.283 * i * ph * dFreq0 / nNumSamples)
                s = -s
            Next

        Next


        '
        ' Update/create one curve
        '
        If DynaPlot1.DataCurves.Count() = 0 Then
            ' Start 0 and step 1/500 put the curve at x 0..0.998, the same 0..1 range the mask
            ' X values use.
            K = DynaPlot1.DataCurves.AddParametric("Curve1", _
                                             0, 1 / nNumSamples, _
                                             y, -1)
        Else
            K = DynaPlot1.DataCurves.Item(0)
            K.Curve.UpdateDataParametric(0, 1 / nNumSamples, y, -1)
        End If

        '
        ' Track the curve dynamically if so requested
        '
        If (Check1.CheckState = System.Windows.Forms.CheckState.Checked) Then
            dDeltaY = Tu.Curve.VerticalDistanceTo(K.Curve)
            ' Shifting by the negative distance moves the mask onto the curve; the shift
            ' applies to all tolerance curves, so both masks keep their spacing.
            DynaPlot1.ToleranceCurves.ShiftVertically(-dDeltaY)
        End If

        '
        ' Update the verdict
        '
        If K.Verdict Then
            Label1.Text = "Pass"
            Label1.BackColor = System.Drawing.Color.Lime
        Else
            Label1.Text = "FAIL"
            Label1.BackColor = System.Drawing.Color.Red
        End If
    End Sub

    '
    ' Resize event: adjust places of Label and Command controls
    '
    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Label1.Left = Me.ClientRectangle.Width - Label1.Width - 2

        Command1.Left = Label1.Left - Command1.Width - 2
        ' Buttons take 10% of the client height; the plot fills what is left below them.
        Command1.Height = Me.ClientRectangle.Height * 0.1
        HelpButton_Renamed.Height = Command1.Height

        HelpButton_Renamed.Left = Command1.Left - HelpButton_Renamed.Width - 2

        Command1.Top = 2
        Label1.Top = Command1.Top
        Label1.Height = Command1.Height
        HelpButton_Renamed.Top = Command1.Top
        Check1.Top = Command1.Top
        Check1.Left = HelpButton_Renamed.Left - Check1.Width - 2

        DynaPlot1.Width = Me.ClientRectangle.Width - 4
        DynaPlot1.Left = 2
        DynaPlot1.Top = Label1.Top + Label1.Height + 4
        DynaPlot1.Height = Me.ClientRectangle.Height - DynaPlot1.Top
    End Sub

    '
    ' Activate the help system
    '
    Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
        System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, System.Windows.Forms.HelpNavigator.TopicId, HTMLTopicID)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If go Then
            GetNewData()
        End If
    End Sub
End Class
' Form1
