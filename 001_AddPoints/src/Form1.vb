''' <summary>
''' Animates a sine curve on a DynaPlot chart that grows point by point and then shrinks again,
''' driven by the plot's own timer. The load handler sets the axis ranges and starts a 50 ms timer.
''' Each tick moves the point count by delta and then creates the curve once or updates it with the
''' first CurrentNumberOfPoints values. Resize keeps the plot filling the form above the help
''' button.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Dim Values(MaxNumberOfPoints - 1) As Double
    Dim CurrentNumberOfPoints As Integer
    Dim C As DynaPlot.Curve
    Dim delta As Short
#End Region

    Const HTMLHelpFile = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Const HTMLTopicID = "224"
    Const MaxNumberOfPoints As Short = 21

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        With DynaPlot1

            .Axes.XAxis.From = 0
            .Axes.XAxis.To = 20
            .Axes.YAxis.From = -100
            .Axes.YAxis.To = 100

            CurrentNumberOfPoints = 0
            delta = 1

            .Timer.Interval = 50
            .Timer.Enable = True

        End With

        ' Changing the height raises Resize, which lays out the plot and help button at startup.
        SetBounds(Left, Top, Width, Height - 1)

    End Sub

    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        DynaPlot1.SetBounds(0, 0, ClientRectangle.Width, ClientRectangle.Height - HelpButton.Height - 1)
        HelpButton.Left = 0
        HelpButton.Top = DynaPlot1.Height + 1

    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click

        'view the appropriate page in the help system upon clicked

        Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)

    End Sub

    Private Sub DynaPlot1_TimerEvent_1(ByVal sender As Object, ByVal e As DynaPlot.TimerEventArgs) Handles DynaPlot1.TimerEvent


        ' The count bounces between 1 and 21. At 21, 21+1 > 21 flips delta to -1; at 1, 1-1 = 0
        ' flips it back to +1.
        If CurrentNumberOfPoints + delta > MaxNumberOfPoints Or CurrentNumberOfPoints + delta = 0 Then delta = -delta

        CurrentNumberOfPoints += delta

        ' Values are written only while growing. Twenty steps of 0.31415 span about one full sine
        ' period, scaled to the ±100 Y axis.
        If delta > 0 Then Values(CurrentNumberOfPoints - 1) = 100 * Math.Sin((CurrentNumberOfPoints - 1) * 0.31415)

        If DynaPlot1.DataCurves.Count = 0 Then

            ' The first tick creates the curve and keeps it in C for later updates.
            C = DynaPlot1.DataCurves.AddParametric("Curve1", 0, 1, Values, CurrentNumberOfPoints).Curve

        Else

            C.UpdateDataParametric(0, 1, Values, CurrentNumberOfPoints)

        End If

    End Sub


End Class
