Option Strict Off
Option Explicit On
Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"

	Const HTMLTopicID As String = "207"
	
    ''' <summary>
    ''' TimerPeriod is in seconds; the Load handler converts it to the 125 ms interval of the plot's
    ''' timer.
    ''' </summary>
    Const TimerPeriod As Double = 0.125	'sec
    Const nBlockSize As Short = 15
    ''' <summary>
    ''' At 0.125 / 15 ≈ 0.00833 s per sample, each block of 15 samples spans exactly one timer
    ''' period.
    ''' </summary>
    Const SamplePeriod As Double = TimerPeriod / nBlockSize
    Const nNumSamples As Short = 155
    ''' <summary>
    ''' The 155 points cover 155 × 0.00833 ≈ 1.29 s, which becomes the width of the x axis.
    ''' </summary>
    Const History As Double = nNumSamples * SamplePeriod
    Const pi As Double = 3.1415

    ''' <summary>
    ''' Only zeros are ever stored here; it seeds the curve when the curve is created.
    ''' </summary>
    Dim y(nNumSamples - 1) As Double
	
	Dim NewData(nBlockSize - 1) As Double
	
    Dim nInsertpos As Integer
    ''' <summary>
    ''' nPhase is the running sample index for the sine wave and wraps to 0 at nNumSamples.
    ''' </summary>
    Dim nPhase As Integer
	Dim go As Boolean
	
	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(Form1)
	End Sub
	
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DynaPlot1.Timer.Interval = TimerPeriod * 1000
        DynaPlot1.Timer.Enable = True

        DynaPlot1.Axes.XAxis.From = 0
        DynaPlot1.Axes.XAxis.To = History

        DynaPlot1.Axes.YAxis.From = -60
        DynaPlot1.Axes.YAxis.To = 60

        DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.X).Text = "Time"
        DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.XUnit).Text = "s"

        go = True

        nInsertpos = 0
        nPhase = 0

        ' No curve exists yet, so this UpdateChart call creates it from the zero buffer instead of
        ' pushing this first block.
        GetNewData()

        UpdateChart()

        ' Shrinking the height by one pixel changes the form's size, which raises Resize and lays
        ' out the controls.
        SetBounds(Left, Top, Width, Height - 1)
    End Sub

    Private Sub GetNewData()
        Dim nCount As Short
        For nCount = 0 To nBlockSize - 1
            ' The argument reaches 4π over 155 samples, giving two full sine cycles; amplitude 50
            ' plus noise of at most ±2.5 stays inside the ±60 y axis.
            NewData(nCount) = 50.0 * Math.Sin(2.0 * pi * nPhase / nNumSamples * 2.0) + 5.0 * (Rnd(1) - 0.5)
            nPhase = nPhase + 1
            ' Because 155 samples hold whole cycles, wrapping nPhase continues the wave without a
            ' jump.
            If nPhase = nNumSamples Then nPhase = 0
        Next nCount
    End Sub

    Private Sub UpdateChart()
        If DynaPlot1.DataCurves.Count = 0 Then
            'note that we could have done this by simply setting the curve = null and the other attributes in
            'the designer. However, here it is done dynamically the first time and with the y-data set equal
            'to zero (will be set equal to the bottom of the plot). Otherwise, we would get a horizontal
            'line since the NewData is arbitrary random data added and may not be compatible with the
            'initial data which is set to zero.
            DynaPlot1.DataCurves.AddParametric("Curve1", 0, SamplePeriod, y, -1)
        Else
            Dim Curve As DynaPlot.Curve

            Curve = DynaPlot1.DataCurves.Item(0).Curve
            ' The 15 new samples go into the existing curve; no x values are passed.
            Curve.PushData(Nothing, NewData, -1)

            ' One tick advances time by TimerPeriod (15 × SamplePeriod), so shifting the curve
            ' offset and both axis ends by that amount keeps the labels in step with the data.
            If CheckAbsoluteTime.CheckState = CheckState.Checked Then
                Curve.OffsetX = Curve.OffsetX + TimerPeriod
                DynaPlot1.Axes.XAxis.From = DynaPlot1.Axes.XAxis.From + TimerPeriod
                DynaPlot1.Axes.XAxis.To = DynaPlot1.Axes.XAxis.To + TimerPeriod
            End If
        End If
    End Sub

    Private Sub CheckAbsoluteTime_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckAbsoluteTime.CheckStateChanged
        If CheckAbsoluteTime.CheckState = CheckState.Unchecked Then
            ' Unchecking returns to relative time, with the window at 0 to History.
            DynaPlot1.DataCurves.Item(0).Curve.OffsetX = 0
            DynaPlot1.Axes.XAxis.From = 0
            DynaPlot1.Axes.XAxis.To = History
        End If
    End Sub

	Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' The plot fills the client area above the row of buttons.
		DynaPlot1.SetBounds(0,0, ClientRectangle.Width, ClientRectangle.Height - HelpButton_Renamed.Height - 1)
		HelpButton_Renamed.Left = 0
		HelpButton_Renamed.Top = DynaPlot1.Height + 1
		Command1.Top = HelpButton_Renamed.Top
		CheckAbsoluteTime.Top = HelpButton_Renamed.Top
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' The timer keeps running while stopped; the tick handler simply skips its work.
		go = Not go
		If go Then
			Command1.Text = "Stop"
		Else
			Command1.Text = "Start"
		End If
	End Sub
	
	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)
	End Sub
	
    Private Sub DynaPlot1_TimerEvent(ByVal sender As System.Object, ByVal e As DynaPlot.TimerEventArgs) Handles DynaPlot1.TimerEvent
        ' Each tick generates one block and pushes it only while go is set.
        If go Then
            GetNewData()
            UpdateChart()
        End If
    End Sub
End Class
