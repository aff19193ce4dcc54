' Demonstrates ways to annotate the X axis of a DynaPlot chart, chosen by name from a combo box.
' Load clears the initializing flag, computes ticks per day, syncs the center-aligned checkbox and
' then calls the combo handler once to draw the first choice. The combo handler resets both axis
' ranges, clears the shared XLabels collection and titles the X axis. It then passes control to a
' helper that sets the annotation type and grid type and fills XLabels. Resize stacks the help
' button, combo and checkbox beneath the plot.
Option Strict Off
Option Explicit On
Friend Class Form1
	Private m_bInitializing As Boolean
	''' <summary>
	''' Number of 100-nanosecond ticks in one day (864,000,000,000), used to turn DateTime ticks
	''' into a day-based axis value.
	''' </summary>
	Dim TICSPERDAY As Double


	Const  HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
	Const  HTMLTopicID As String = "203"

  Dim XLabels As DynaPlot.Labels

	Public Sub New()
		MyBase.New()
    ' Set before InitializeComponent so that SelectedIndexChanged events raised while the designer
    ' fills the combo are ignored.
    m_bInitializing = True
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    m_bInitializing = False
    TICSPERDAY = TimeSpan.FromDays(1).Ticks
    CheckCenterAligned.Checked = DynaPlot1.Axes.XAxis.LabelsCenterAligned
    ' An explicit call is needed because the handler skipped every event fired during
    ' construction.
    MethodCombo_SelectedIndexChanged(MethodCombo, New System.EventArgs())
	End Sub

  Private Sub Form1_Resize(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Resize
    ' The plot takes the whole client area except a bottom strip one button high plus a 1-pixel
    ' gap.
    DynaPlot1.SetBounds(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height - HelpButton_Renamed.Height - 1)
    HelpButton_Renamed.Left = 0
    HelpButton_Renamed.Top = DynaPlot1.Height + 1
    MethodCombo.Top = HelpButton_Renamed.Top
    CheckCenterAligned.Top = MethodCombo.Top
  End Sub

  Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
    ' The help file path is relative, so it resolves against the process's current directory.
    System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)
	End Sub

	Private Sub MethodCombo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MethodCombo.SelectedIndexChanged
    ' Returns while the constructor runs, before Load has set TICSPERDAY.
    If m_bInitializing Then Exit Sub
    XLabels = DynaPlot1.Axes.XAxis.Labels
    DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.X).Text = MethodCombo.Text
    ' Every method starts from these ranges, and the helpers may override them, e.g. Engineering
    ' widens the X range to -10..1500.
    DynaPlot1.Axes.YAxis.From = 0
    DynaPlot1.Axes.YAxis.To = 20
    DynaPlot1.Axes.XAxis.From = -10
    DynaPlot1.Axes.XAxis.To = 150
    ' Drops labels left by the previous method. Case strings must match combo items exactly, and
    ' unmatched text leaves only the reset ranges.
    XLabels.Clear()
    Select Case MethodCombo.Text
      Case "Auto"
        DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Auto
      Case "Engineering"
        DynaPlot1.Axes.XAxis.To = 1500
        DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Engineering
      Case "Arbitrary Text"
        arbitrarytext()
      Case "Hex numbers"
        hexnumbers()
      Case "Annotation at every other gridline"
        everyother()
      Case "Time"
        time()
      Case "Date/Time"
        datetime()
      Case "Arbitrary densities"
        arbitrarydensities()
      Case "TickMarks only"
        TickMarks()
      Case "Gridlines only"
        gridlinesonly()
      Case "Ruler"
        ruler()
      Case "Multiline"
        multiline()
      Case "Custom No Priority"
        custom(False)
      Case "Custom Priority"
        custom(True)
    End Select

  End Sub
  Private Sub custom(ByRef priority As Boolean)
    Dim ls As DynaPlot.Label
    Dim f As Double
    DynaPlot1.Axes.XAxis.From = 0
    DynaPlot1.Axes.XAxis.To = 15
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    XLabels.Clear()
    ' A step of 0.125 is exact in binary, so f reaches 15 exactly and 121 labels are added.
    For f = 0 To DynaPlot1.Axes.XAxis.To Step 0.125
      ls = XLabels.Add(CStr(f), f)
      ' CShort rounds, so equality holds only for whole numbers: 2.0 matches, 2.125 rounds to 2
      ' and does not.
      If f = CShort(f) And priority Then
        ls.Priority = True
      End If
    Next
    XLabels.Sort(DynaPlot.SortingOrder.Ascending)
  End Sub
  Private Sub datetime()
    Dim low, high As Double
    ' Axis values are days counted from the start of the DateTime tick scale; the 10-minute span
    ' adds 6,000,000,000 ticks, about 0.00694 days.
    low = Now.Ticks / TICSPERDAY
    high = low + TimeSpan.FromMinutes(10).Ticks / TICSPERDAY
    DynaPlot1.Axes.XAxis.From = low
    DynaPlot1.Axes.XAxis.To = high
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.DateTime
    ' The two format specifiers are separated by a carriage return so the date and time can appear
    ' on separate lines.
    DynaPlot1.Axes.XAxis.TimeFormat = "d" & Chr(13) & "T"
  End Sub
  Private Sub time()
    Dim low, high As Double
    low = Now.Ticks / TICSPERDAY
    high = low + TimeSpan.FromMinutes(10).Ticks / TICSPERDAY
    DynaPlot1.Axes.XAxis.From = low
    DynaPlot1.Axes.XAxis.To = high
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.DateTime
    DynaPlot1.Axes.XAxis.TimeFormat = "T"
  End Sub
  Private Sub multiline()
    Dim ls As DynaPlot.Label
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.None
    ' CR LF splits a label into lines. Priority is set only on 0, 50 and 100, and there is no
    ' label at 125.
    ls = XLabels.Add("0" & Chr(13) & Chr(10) & "zero", 0)
    ls.Priority = True
    XLabels.Add("25" & Chr(13) & Chr(10) & "twentyfive", 25)
    ls = XLabels.Add("50" & Chr(13) & Chr(10) & "fifty", 50)
    ls.Priority = True
    XLabels.Add("75" & Chr(13) & Chr(10) & "seventyfive", 75)
    ls = XLabels.Add("100" & Chr(13) & Chr(10) & "one hundred", 100)
    ls.Priority = True
    XLabels.Add("150" & Chr(13) & Chr(10) & "one hundred" & Chr(13) & Chr(10) & "and fifty", 150)
  End Sub
  Private Sub arbitrarydensities()
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.Normal
    ' Each label's text is twice its position ("80" at 40), but the spacing shrinks from 25 at the
    ' ends to 5 between 40 and 60.
    XLabels.Add("0", 0)
    XLabels.Add("50", 25)
    XLabels.Add("80", 40)
    XLabels.Add("90", 45)
    XLabels.Add("100", 50)
    XLabels.Add("110", 55)
    XLabels.Add("120", 60)
    XLabels.Add("150", 75)
    XLabels.Add("200", 100)
    XLabels.Add("250", 125)
    XLabels.Add("300", 150)
  End Sub
  Private Sub TickMarks()
    Dim count As Short
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.Normal
    For count = 0 To 200 Step 25
      ' Blank text at 0, 25 … 200 draws ticks and gridlines with no visible numbers; positions
      ' past 150 lie outside the axis range.
      XLabels.Add(" ", count)
    Next
  End Sub
  Private Sub everyother()
    Dim count As Short
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.Normal
    For count = -90 To 390 Step 30
      ' count/30 runs from -3 to 13, and And 1 tests its parity. For example, 60 gives 2 and is
      ' labelled " 60" (Str adds a leading space), while 90 gives 3 and gets empty text.
      If ((count / 30) And 1) = 0 Then XLabels.Add(Str(count), count) Else XLabels.Add("", count)
    Next
  End Sub
  Private Sub hexnumbers()
    Dim count As Short
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.Normal
    For count = 0 To 200 Step 32
      ' Adds labels at 0, 32 … 192, giving "0x0" through "0xC0".
      XLabels.Add("0x" & Hex(count), count)
    Next
  End Sub
  Private Sub arbitrarytext()
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    XLabels.Add("One", 0)
    XLabels.Add("Two", 50)
    XLabels.Add("Three", 100)
    XLabels.Add("Four", 150)
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.None
  End Sub
  Private Sub gridlinesonly()
    Dim tick As DynaPlot.Label
    Dim count As Integer
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.Normal
    For count = 0 To 200 Step 25
      tick = XLabels.Add("", count)
      ' Empty text and no tick mark leave only the gridline at each position.
      tick.TickMark = DynaPlot.TickMark.None
    Next
  End Sub
  Private Sub ruler()
    Dim tick As DynaPlot.Label
    Dim ndx As Integer
    Dim ival As String
    DynaPlot1.Axes.XAxis.Annotation = DynaPlot.AnnotationType.Custom
    DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.Normal
    ' One label per unit, 201 in all. Multiples of 10 get a long tick and minor gridline, other
    ' multiples of 5 get a medium tick and minor gridline, and the rest get a short tick with no
    ' gridline; e.g. 35 is medium and 37 is short.
    For ndx = 0 To 200
      If ndx Mod 50 = 0 Then
        ' Under Option Strict Off the Integer is converted to its decimal text implicitly.
        ival = ndx
      Else
        ival = ""
      End If
      tick = XLabels.Add(ival, ndx)
      If ival <> "" Then
        tick.Priority = True
      End If
      If ndx Mod 10 = 0 Then
        tick.TickMark = DynaPlot.TickMark.Long
        tick.Gridline = DynaPlot.GridLine.Minor
      Else
        If ndx Mod 5 = 0 Then
          tick.TickMark = DynaPlot.TickMark.Medium
          tick.Gridline = DynaPlot.GridLine.Minor
        Else
          tick.TickMark = DynaPlot.TickMark.Short
          tick.Gridline = DynaPlot.GridLine.None
        End If
      End If

    Next
  End Sub

  Private Sub CheckCenterAligned_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckCenterAligned.CheckedChanged
    DynaPlot1.Axes.XAxis.LabelsCenterAligned = CheckCenterAligned.Checked
  End Sub
End Class
