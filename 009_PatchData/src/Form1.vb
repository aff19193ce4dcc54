Friend Class Form1
	Inherits System.Windows.Forms.Form
	
	Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
	Private Const HTMLTopicID As String = "208" ' this number is the context ID of the help topic
	
	Private Const TimerPeriod As Double = 50 / 1000 ' chart update period in seconds, chart will show 20 per second
	''' <summary>
	''' With a 0.05 s period and 1/300 s sample period this is 15 samples per update.
	''' </summary>
	Private Const nBlockSize As Short = CShort(TimerPeriod / SamplePeriod) ' number of new data samples per update loop
	
	Private Const SamplePeriod As Double = 1 / 300 ' defines size of data array, sampleperiod is in seconds
	Private Const nNumSamples As Short = CShort(1 / SamplePeriod)
	
	Private Const pi As Double = 3.1415
	Private y(nNumSamples - 1) As Double
	Private NewData(nBlockSize - 1) As Double
	
	Private nInsertpos As Integer
	Private nPhase As Integer
	Private M As DynaPlot.Marker
	Private go As Boolean
	
	Private Sub Form1_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'needed for watermark. Otherwise timer could have been started at design time
		'=== begin add marker
		M = DynaPlot1.Markers.Add((0), (0), System.Drawing.Color.Lime, DynaPlot.MarkerType.HairCross)
		'=== end add marker
		
		'===timer parameters
		DynaPlot1.Timer.Interval = CDbl(TimerPeriod * 1000)
		DynaPlot1.Timer.Enable = True
		
		' set the axes range
		DynaPlot1.Axes.XAxis.From = 0
		' 300 samples * 1/300 s = 1 second of data across the X axis.
		DynaPlot1.Axes.XAxis.To = nNumSamples * SamplePeriod
		DynaPlot1.Axes.YAxis.From = -60
		DynaPlot1.Axes.YAxis.To = 60
		
		go = True
		nInsertpos = 0
		nPhase = 0
		Call GetNewData()
		Call UpdateChart()
		
		' Changing the height raises Resize, so the layout in Form1_Resize is applied once at
		' load.
		SetBounds((Me.Left), (Me.Top), (Me.Width), Me.Height - 1)
        
    End Sub
	
	Private Sub GetNewData()
        For X As Short = 0 to nBlockSize - 1
            ' The phase runs 0 to 299, and the extra factor 2 gives two sine periods across the
            ' array. Amplitude 50 plus noise of ±2.5 stays inside the ±60 Y range.
            NewData(X) = 50 * System.Math.Sin(3.1415 * 2 * nPhase / nNumSamples * 2) + 5 * (Rnd(1) - 0.5)
            nPhase = nPhase + 1
            If nPhase = nNumSamples Then nPhase = 0
        Next X
	End Sub
	
	Private Sub UpdateChart()
		Dim Curve As DynaPlot.Curve
			
			If DynaPlot1.DataCurves.Count = 0 Then
				
				' add a parametric curve with a "constant" xincrement at startup
                DynaPlot1.DataCurves.AddParametric("Curve1", 0, Me.SamplePeriod, y, -1)
				
			Else ' if curve already exists then patch in the new data
				
				Curve = DynaPlot1.DataCurves.Item(0).Curve
				Curve.PatchData(nInsertpos, Nothing, NewData, -1)
				nInsertpos = nInsertpos + nBlockSize
				' 300 is a multiple of 15, so the write position wraps back to exactly 0.
				' nInsertpos must stay below nNumSamples because the curve is read at nInsertpos just below.
				If nInsertpos >= nNumSamples Then nInsertpos = nInsertpos - nNumSamples
				M.PositionX = nInsertpos * SamplePeriod
				M.PositionY = Curve.YValue(nInsertpos)
				
			End If
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' The timer keeps running; only the data and chart updates are skipped.
		go = Not go
		If go Then Command1.Text = "Stop" Else Command1.Text = "Start"
	End Sub
	
	Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		DynaPlot1.SetBounds(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height - HelpButton_Renamed.Height - 1)
		HelpButton_Renamed.Left = 0
		HelpButton_Renamed.Top = DynaPlot1.Height + 1
		Command1.Top = HelpButton_Renamed.Top
	End Sub
	
	Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		Call System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, System.Windows.Forms.HelpNavigator.TopicId, HTMLTopicID)
	End Sub
	
	Private Sub DynaPlot1_TimerEvent(ByVal eventSender As Object, ByVal eventArgs As DynaPlot.TimerEventArgs) Handles DynaPlot1.TimerEvent
		If go Then
			Call GetNewData()
			Call UpdateChart()
		End If
	End Sub
End Class
