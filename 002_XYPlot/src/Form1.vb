' Shows a randomly generated closed current-versus-voltage curve in DynaPlot1, checked against two
' elliptical tolerance curves, with its voltage and current parts plotted over time in DynaPlot2
' and DynaPlot3. Form1_Load builds the mask, sets titles and ranges, and stores the original
' scaling. It then calls Command1_Click once to create the curves; later clicks replace their data
' in place and show the verdict of the XY curve in Label1. The ScaleChanged and cursor handlers
' tie the voltage and current axes, cursor positions and cursor enable state across the charts,
' and Form1_Resize lays the controls out in proportion to the client area.
Option Strict Off
Option Explicit On 
Partial Friend Class Form1
  Inherits System.Windows.Forms.Form

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

#Region "Methods"
  ''' <summary>
  ''' A relative path to the help file, opened by the help button at topic HTMLTopicID.
  ''' </summary>
  Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
  Const HTMLTopicID As String = "213"
  Const pi As Double = 3.141592654
  ''' <summary>
  ''' These are the nominal half-widths of the curve: 80 on the voltage axis and 8 on the current
  ''' axis. The mask and the random model both scale from these.
  ''' </summary>
  Const dAmplitudeX As Short = 80s
  Const dAmplitudeY As Short = 8s
  '------------------------------------------------------------------------------
  'Name:    Form1_Load
  'Aim:     For illustration purposes only: define test mask and start XY curve update
  'Inputs:  eventSender, eventArgs
  'Outputs: none
  '------------------------------------------------------------------------------
  Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    ' Each array has 21 elements (0 to 20): 20 points around an ellipse plus one closing point.
    Dim xOuterToleranceCurve(20), yOuterToleranceCurve(20) As Double
    Dim xInnerToleranceCurve(20), yInnerToleranceCurve(20) As Double
    Dim i As Short

    'Define test mask
    DynaPlot2.Axes.XAxis.Synchronize(DynaPlot3.Axes.XAxis, True)
    ' Points are 18 degrees apart. The outer ellipse has radii 96 and 9.6 (1.2 times nominal), and
    ' the inner one 56 and 5.6 (0.7 times). The negated sine runs the points clockwise.
    For i = 0s To 19s
      xOuterToleranceCurve(i) = 1.2 * dAmplitudeX * Math.Cos(2 * pi * i / 20)
      yOuterToleranceCurve(i) = -1.2 * dAmplitudeY * Math.Sin(2 * pi * i / 20)
      xInnerToleranceCurve(i) = 0.7 * dAmplitudeX * Math.Cos(2 * pi * i / 20)
      yInnerToleranceCurve(i) = -0.7 * dAmplitudeY * Math.Sin(2 * pi * i / 20)
    Next
    ' Copying point 0 to index 20 closes each mask polygon exactly.
    xOuterToleranceCurve(20) = xOuterToleranceCurve(0)
    yOuterToleranceCurve(20) = yOuterToleranceCurve(0)
    xInnerToleranceCurve(20) = xInnerToleranceCurve(0)
    yInnerToleranceCurve(20) = yInnerToleranceCurve(0)
    ' Only DynaPlot1 gets tolerance curves; the two time charts have no mask.
    DynaPlot1.ToleranceCurves.Add("outer", xOuterToleranceCurve, yOuterToleranceCurve, , DynaPlot.ToleranceType.Outer, True)
    DynaPlot1.ToleranceCurves.Add("inner", xInnerToleranceCurve, yInnerToleranceCurve, , DynaPlot.ToleranceType.Inner, True)

    'Set titles and units
    DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Current vs. Voltage"
    DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.X).Text = "Voltage"
    DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Y).Text = "Current"
    DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.XUnit).Text = "V"
    DynaPlot1.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.YUnit).Text = "A"
    ' Ranges of ±110 V and ±11 A leave a margin around the outer mask (96, 9.6).
    DynaPlot1.Axes.XAxis.From = -110
    DynaPlot1.Axes.XAxis.To = 110
    DynaPlot1.Axes.YAxis.From = -11
    DynaPlot1.Axes.YAxis.To = 11
    DynaPlot2.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Voltage vs. Time"
    DynaPlot2.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.X).Text = "Time"
    DynaPlot2.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Y).Text = "Voltage"
    DynaPlot2.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.XUnit).Text = "us"
    DynaPlot2.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.YUnit).Text = "V"
    ' Only the upper time limit is set; the parametric data from start 0 with step 1 over 11
    ' points spans 0 to 10.
    DynaPlot2.Axes.XAxis.To = 10
    DynaPlot2.Axes.YAxis.From = -110
    DynaPlot2.Axes.YAxis.To = 110
    DynaPlot3.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Title).Text = "Current vs. Time"
    DynaPlot3.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.X).Text = "Time"
    DynaPlot3.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.Y).Text = "Current"
    DynaPlot3.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.XUnit).Text = "us"
    DynaPlot3.Chart.TextDescriptor.Item(DynaPlot.TextDescriptorId.YUnit).Text = "A"
    DynaPlot3.Axes.XAxis.To = 10
    DynaPlot3.Axes.YAxis.From = -11
    DynaPlot3.Axes.YAxis.To = 11

    'Save original scaling
    DynaPlot1.Axes.SetOriginalScale()
    DynaPlot2.Axes.SetOriginalScale()
    DynaPlot3.Axes.SetOriginalScale()

    ' This creates the data curves before the form is shown; later button clicks take the update
    ' branch instead.
    Command1_Click(Command1, New System.EventArgs())
    DynaPlot1.Cursors.Enable.State = True
    ' Shrinking the height by one pixel raises Resize, so Form1_Resize lays out the controls at
    ' load.
    Me.SetBounds((Me.Left), (Me.Top), (Me.Width), (Me.Height - 1))
  End Sub
  '------------------------------------------------------------------------------
  'Name:    Command1_Click
  'Aim:     For illustration purposes only: start or restart curve updates
  'Inputs:  eventSender, eventArgs
  'Outputs: none
  '------------------------------------------------------------------------------
  Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
    Dim i As Short
    Dim yCenter, xCenter, dRelAmplitudeY0, dRelAmplitudeX0, yFboost, xFboost As Double
    Dim xCurve(10), yCurve(10) As Double
    Dim BoostCurve As DynaPlot.DataCurve

    'Define model
    For i = 0s To 0s
      ' This loop runs once. Amplitudes vary by ±10%, yCenter lies in ±0.8, xCenter lies in ±8 (it
      ' uses dAmplitudeY), and phases lie in 0 to pi. For example, an X radius of 88 plus an
      ' offset of 8 reaches 96, the outer mask radius.
      dRelAmplitudeY0 = 0.2 * (Rnd(1) - 0.5)
      dRelAmplitudeX0 = 0.2 * (Rnd(1) - 0.5)
      yCenter = 1.6 * (Rnd(1) - 0.5)
      xCenter = 2 * dAmplitudeY * (Rnd(1) - 0.5)
      yFboost = pi * Rnd(1)
      xFboost = pi * Rnd(1)
    Next i

    For i = 0s To 10s
      ' There are 11 points, 36 degrees apart. Separate X and Y phases tilt the ellipse.
      xCurve(i) = xCenter + dAmplitudeX * (1 + dRelAmplitudeX0) * Math.Cos(2 * pi * i * 1 / 10 + xFboost)
      yCurve(i) = yCenter + dAmplitudeY * (1 + dRelAmplitudeY0) * Math.Sin(2 * pi * i * 1 / 10 + yFboost)
    Next
    ' Point 10 equals point 0 only up to rounding, so it is copied to close the curve exactly.
    yCurve(10) = yCurve(0) : xCurve(10) = xCurve(0)

    'Enter new data
    If DynaPlot1.DataCurves.Count = 0 Then
      ' On the first call each chart gets one curve. DynaPlot2 and DynaPlot3 plot xCurve and
      ' yCurve against times 0, 1, ..., 10.
      BoostCurve = DynaPlot1.DataCurves.Add("Curve1", xCurve, yCurve)
      DynaPlot2.DataCurves.AddParametric("Voltage over time", 0, 1, xCurve)
      DynaPlot3.DataCurves.AddParametric("Current over time", 0, 1, yCurve)
    Else
      ' Later calls overwrite the first curve of each chart, so each chart keeps a single curve.
      BoostCurve = DynaPlot1.DataCurves.Item(0)
      BoostCurve.Curve.UpdateData(xCurve, yCurve)
      DynaPlot2.DataCurves.Item(0).Curve.UpdateDataParametric(0, 1, xCurve)
      DynaPlot3.DataCurves.Item(0).Curve.UpdateDataParametric(0, 1, yCurve)
    End If
    ' The verdict is read after the new data is in place, so the label matches the curve being
    ' shown.
    If BoostCurve.Verdict Then
      Label1.Text = "Pass"
      Label1.BackColor = System.Drawing.Color.Lime
    Else
      Label1.Text = "FAIL"
      Label1.BackColor = System.Drawing.Color.Red
    End If
  End Sub
  '------------------------------------------------------------------------------
  'Name:    DynaPlotX_ScaleChanged
  'Aim:     Synchronize x with y scale
  'Inputs:  eventSender, eventArgs
  'Outputs: none
  '------------------------------------------------------------------------------
  Private Sub DynaPlot1_ScaleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DynaPlot1.ScaleChanged
    ' DynaPlot1's voltage range drives DynaPlot2's Y axis, and its current range drives
    ' DynaPlot3's Y axis.
    DynaPlot2.Axes.YAxis.From = DynaPlot1.Axes.XAxis.From
    DynaPlot2.Axes.YAxis.To = DynaPlot1.Axes.XAxis.To
    DynaPlot3.Axes.YAxis.From = DynaPlot1.Axes.YAxis.From
    DynaPlot3.Axes.YAxis.To = DynaPlot1.Axes.YAxis.To
  End Sub
  Private Sub DynaPlot2_ScaleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DynaPlot2.ScaleChanged
    ' The link also works in reverse: rescaling the voltage chart's Y axis rescales DynaPlot1's X
    ' axis.
    DynaPlot1.Axes.XAxis.From = DynaPlot2.Axes.YAxis.From
    DynaPlot1.Axes.XAxis.To = DynaPlot2.Axes.YAxis.To
  End Sub
  Private Sub DynaPlot3_ScaleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DynaPlot3.ScaleChanged
    DynaPlot1.Axes.YAxis.From = DynaPlot3.Axes.YAxis.From
    DynaPlot1.Axes.YAxis.To = DynaPlot3.Axes.YAxis.To
  End Sub
  '--------------------------------------------------------------------------------
  'Name:    Form1_Resize
  'Aim:     rearrange the buttons and DynaPlot controls to fit the form
  'Inputs:  eventSender, eventArgs
  'Outputs: none
  '--------------------------------------------------------------------------------
  Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
    'Resize controls on top
    Label1.Left = (Me.ClientRectangle.Width - Label1.Width)
    Command1.Left = (Label1.Left - Command1.Width - 1)
    ' The top row takes 10% of the client height, and the plots start at 11%, leaving a 1% gap.
    Command1.Height = 0.1 * Me.ClientRectangle.Height
    Label1.Height = Command1.Height
    Label1.Top = Command1.Top
    HelpButton_Renamed.Top = Command1.Top
    HelpButton_Renamed.Height = Command1.Height
    HelpButton_Renamed.Left = (Command1.Left - HelpButton_Renamed.Width - 1)

    'Resize controls at bottom
    DynaPlot1.Width = 0.5 * Me.ClientRectangle.Width
    ' The XY chart takes the left half, and the right half is split between the time charts. For
    ' an 800x600 client area: DynaPlot1 is 400 wide with top 66 and height 534, DynaPlot2 has
    ' height 267, and DynaPlot3 has top 333.
    DynaPlot1.Left = 0s
    DynaPlot1.Top = 0.11 * Me.ClientRectangle.Height
    DynaPlot1.Height = 0.89 * Me.ClientRectangle.Height
    DynaPlot2.Width = DynaPlot1.Width
    DynaPlot2.Left = DynaPlot2.Width
    DynaPlot2.Top = DynaPlot1.Top
    DynaPlot2.Height = DynaPlot1.Height / 2
    DynaPlot3.Width = DynaPlot2.Width
    DynaPlot3.Left = DynaPlot2.Width
    DynaPlot3.Top = DynaPlot2.Top + DynaPlot2.Height
    DynaPlot3.Height = DynaPlot1.Height / 2
  End Sub
  '--------------------------------------------------------------------------------
  'Name:    Help
  'Aim:     show help topic
  'Inputs:  none
  'Outputs: none
  '--------------------------------------------------------------------------------
  Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
    Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)
  End Sub
#End Region

  Private Sub DynaPlot1_CursorModeChanged(ByVal sender As Object, ByVal e As DynaPlot.CursorModeChangedEventArgs) Handles DynaPlot1.CursorModeChanged
    ' The cursor enable state is mirrored between DynaPlot1 and DynaPlot2; these handlers never
    ' change DynaPlot3's enable state.
    DynaPlot2.Cursors.Enable.State = e.State
  End Sub

  Private Sub DynaPlot2_CursorMoved(ByVal sender As Object, ByVal e As DynaPlot.CursorMovedEventArgs) Handles DynaPlot2.CursorMoved
    ' The voltage chart's cursor Y value is a voltage and becomes DynaPlot1's X cursor position.
    ' The current value is taken from DynaPlot3's cursor.
    DynaPlot1.Cursors.Move(e.Y, DynaPlot3.Cursors.PositionY)
  End Sub

  Private Sub DynaPlot3_CursorMoved(ByVal sender As Object, ByVal e As DynaPlot.CursorMovedEventArgs) Handles DynaPlot3.CursorMoved
    ' This mirrors the handler above: the current comes from this event, and the voltage comes
    ' from DynaPlot2's cursor.
    DynaPlot1.Cursors.Move(DynaPlot2.Cursors.PositionY, e.Y)
  End Sub

  Private Sub DynaPlot2_CursorModeChanged(ByVal sender As Object, ByVal e As DynaPlot.CursorModeChangedEventArgs) Handles DynaPlot2.CursorModeChanged
    DynaPlot1.Cursors.Enable.State = e.State
  End Sub
End Class
