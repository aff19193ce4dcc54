Option Strict On
Option Explicit On 
Imports System.Math
Friend Class Form1
    Inherits System.Windows.Forms.Form

    'summary of this bitmapdemo':
    'An arbitrary long, lat map is first converted to a flat rectangular type pixelbitmap. Then DynaPlot generates a set of
    'cartesian (i.e. unsuitable for long-lat)
    'coordinates for the corners of that pixel bitmap from the four lat,long coordinates of that pixelbitmap. The point is that it is
    'easier to convert just the 4 corners of the pixelbitmap from cartesian coordinates suitable for DynaPlot
    'to actual long-lat coordinates than to render the entire bitmap obviously.
    Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Const HTMLTopicID As String = "217"

    <System.STAThread()> Public Shared Sub Main()
        Application.Run(My.Forms.Form1)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Lat0, Lon0 As Double, YMin As Double, XMin As Double

        XMin = 0.14333
        YMin = 0.14333

        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.XUnit).Text = "km"
        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.YUnit).Text = "km"
        DynaPlot1.Plot.Pens.InactiveCursor.Color = Color.White
        DynaPlot1.Axes.XAxis.ScaleType = DynaPlot.ScaleType.Lin
        DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.Normal
        DynaPlot1.Axes.YAxis.GridType = DynaPlot.GridType.Normal
        DynaPlot1.Axes.YAxis.From = 0
        ' Setting this fires CheckStateChanged, so bitmap mode is switched on before the bitmap is
        ' added below.
        Check1.CheckState = CheckState.Checked
        DynaPlot1.DataBitmaps.Add("Europe", "..\..\..\europe.png", Lat0, Lon0, XMin, YMin)

        'to force redraw when homebrew color transparency works, redrawing does not occur every time.
        'it makes sense to me that DynaPlot does not know that something in the scene is changed.
        Me.SetBounds(Me.Left, Me.Top, Me.Width, Me.Height - 1)

    End Sub


    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        ' CBool maps Unchecked (0) to False, and both Checked and Indeterminate to True.
        DynaPlot1.Axes.BitmapMode.State = CBool(Check1.CheckState)
    End Sub


    Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click

        Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)

    End Sub


    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        ' The plot fills the width and leaves 1.25 button heights below it. With a client height
        ' of 541 and a button height of 25, that gives CInt(509.75) = 510.
        DynaPlot1.SetBounds(0, 0, Me.ClientRectangle.Width, CInt(Me.ClientRectangle.Height - 1.25 * HelpButton_Renamed.Height))
        HelpButton_Renamed.Left = 0
        ' 510 + 3.125 rounds to 513, so the button sits an eighth of its height below the plot.
        HelpButton_Renamed.Top = CInt(DynaPlot1.Height + 0.125 * HelpButton_Renamed.Height)
        Check1.Top = HelpButton_Renamed.Top
        Check1.Left = CInt(1.5 * HelpButton_Renamed.Width)

    End Sub
    Private Sub DynaPlot1_NeedCursorDeltaText(ByVal sender As System.Object, ByVal e As DynaPlot.NeedCursorDeltaTextEventArgs) Handles DynaPlot1.NeedCursorDeltaText
        Dim Distance As Double

        ' Straight-line distance in axis units, shown as km.
        Distance = Sqrt((e.X1 - e.X0) * (e.X1 - e.X0) + (e.Y1 - e.Y0) * (e.Y1 - e.Y0))
        e.CursorText = "Distance =" & CStr(Distance) & " km"


    End Sub

    Private Sub DynaPlot1_ExecutedUserAction(ByVal sender As System.Object, ByVal e As DynaPlot.ExecutedUserActionEventArgs) Handles DynaPlot1.ExecutedUserAction
        If e.Action = DynaPlot.ActionType.ToggleBitmapMode Then
            ' Changing the check box here fires CheckStateChanged, which writes the same state
            ' back to BitmapMode. No loop forms, because the event only fires when the state
            ' actually changes.
            If DynaPlot1.Axes.BitmapMode.State Then Check1.CheckState = CheckState.Checked Else Check1.CheckState = CheckState.Unchecked
        End If
    End Sub
End Class
