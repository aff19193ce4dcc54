Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    <STAThread()> Public Shared Sub Main()
        ' Starts the message loop on the project's default instance of this form, so the Load and
        ' Resize handlers below run before the window is first shown.
        System.Windows.Forms.Application.Run(My.Forms.Form1)
    End Sub

    ''' <summary>
    ''' The relative path is resolved against the process working directory, not the executable's
    ''' folder, so the help file is only found when the program runs from where this path leads.
    ''' </summary>
    Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Private Const HTMLTopicID As String = "210"

    Private Const pi As Double = 3.14159265358979

    Private Sub Form1_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Each array has 51 elements, indexes 0 to 50, to match the sample loop below.
        Dim t(50), Y(50), Z(50), U0(50), U1(50), U2(50), V1(50), V2(50) As Double
        Dim DataCurve As DynaPlot.DataCurve
        Dim Curve As DynaPlot.Curve
        Dim ToleranceCurves As DynaPlot.ToleranceCurves
        Dim msx As Short

        ' Dividing by 51 makes a factor of 1 complete exactly one period over the samples. For
        ' example, at msx = 0 the loop gives U2 = -20, U1 = 15, V1 = -10 and U0 = 40.
        For msx = 0 To 50
            t(msx) = msx
            Y(msx) = 20 * Math.Sin(2 * 1.111 * pi * msx / 51)
            U2(msx) = 20 * Math.Sin(2 * pi * msx / 51) - 20
            U1(msx) = 20 * Math.Sin(2 * 1.5 * pi * msx / 51) + 15
            V2(msx) = 20 * Math.Cos(2 * 2.111 * pi * msx / 51)
            Z(msx) = 20 * Math.Sin(2 * 3.1 * pi * msx / 51)
            V1(msx) = 20 * Math.Cos(2 * pi * msx / 51) - 30
            U0(msx) = 20 * Math.Cos(2 * 2.4 * pi * msx / 51) + 20

        Next


        DataCurve = DynaPlot1.DataCurves.AddParametric("one", 0, 1, Y, -1)
        DataCurve.Curve.OffsetY = -50
        ToleranceCurves = DataCurve.ToleranceCurves
        Curve = ToleranceCurves.Add("T1lo", t, U2, -1, DynaPlot.ToleranceType.Lower, True, True).Curve
        Curve.OffsetY = -50

        Curve = ToleranceCurves.Add("T1hi", t, U1, -1, DynaPlot.ToleranceType.Upper, True, True).Curve
        Curve.OffsetY = -50


        ToleranceCurves = DynaPlot1.ToleranceCurves
        Curve = ToleranceCurves.Add("T2lo", t, V1, -1, DynaPlot.ToleranceType.Lower, True, True).Curve
        Curve.OffsetY = 50
        Curve = ToleranceCurves.Add("T2hi", t, U0, -1, DynaPlot.ToleranceType.Upper, True, True).Curve
        Curve.OffsetY = 50

        DataCurve = DynaPlot1.DataCurves.AddParametric("two", 0, 1, V2, -1)
        DataCurve.Curve.OffsetY = 50
        DataCurve = DynaPlot1.DataCurves.AddParametric("three", 0, 1, Z, -1)
        DataCurve.Curve.OffsetY = 50
        DataCurve.Curve.PenStyle.Color = Color.White


        ' Y from -100 to 100 holds both bands: the lower band reaches -90 (U2 minimum -40 minus
        ' 50) and the upper band reaches 90 (U0 maximum 40 plus 50).
        DynaPlot1.Axes.XAxis.To = 52
        DynaPlot1.Axes.YAxis.From = -100
        DynaPlot1.Axes.YAxis.To = 100

        DynaPlot1.Axes.SetOriginalScale()
        DynaPlot1.Legend.Show.State = True
        ' Changing the height by one pixel raises Resize, which lays out the plot and button at
        ' load.
        SetBounds(Left, Top, Width, Height - 1)

    End Sub

    ' -------------------------------------------------------------------------

    Private Sub Form1_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        ' The plot fills the client area except for the help button's height and a one-pixel gap,
        ' and the button is placed just below it.
        DynaPlot1.SetBounds(0, 0, ClientRectangle.Width, ClientRectangle.Height - HelpButton_Renamed.Height - 1)

        HelpButton_Renamed.Left = 0
        HelpButton_Renamed.Top = DynaPlot1.Height + 1

    End Sub

    ' -------------------------------------------------------------------------

    Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click

        System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)

    End Sub

End Class
