' Plots a noisy 20-point spectrum, spaced evenly on a log frequency axis, as a band curve on a
' DynaPlot control, with a flat tolerance line, and lets the user change the band flags, point
' marker, interpolation, line styles, colours, band width and baseline. Form1_Load sets up the
' axes and the tolerance curve, fills lookup arrays that run parallel to the combo items, creates
' the data curve through NewData, then clears m_bIsInitialising and applies every setting through
' UpdateStyle. While m_bIsInitialising is set, each guarded handler returns at once; otherwise the
' handlers call UpdateStyle, which rebuilds the whole style from all the controls. The plot's
' timer calls NewData every 500 ms while Go is True, replacing the curve data in place.
Imports DynaPlot

Partial Friend Class Form1

	'=================================================================================
	' Constructor
	Public Sub New()
		'This call is required by the Windows Form Designer.
		m_bIsInitialising = True
		InitializeComponent()
	End Sub


	'------------------------------------------------------------------------------------
	' BehindGrid_CheckStateChanged() 
	Private Sub BehindGrid_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BehindGrid.CheckStateChanged
		' Handlers fire while the designer code and Form1_Load set control values, and K is
		' Nothing until NewData has run, so they must do nothing then.
		If m_bIsInitialising Then
			Return
		End If
		' CBool of a CheckState gives False for Unchecked (0) and True for Checked or
		' Indeterminate.
		K.Curve.DrawBehindGrid = CBool(BehindGrid.CheckState)
	End Sub


	'------------------------------------------------------------------------------------
	' Form1_Load() 
	Private Sub Form1_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		' The X range 0.5 to 11000 on a log scale frames the bins, which run from 1 to 10000, with
		' a margin at each end.
		DynaPlot1.Axes.XAxis.ScaleType = ScaleType.Log

		DynaPlot1.Axes.XAxis.From = 0.5
		DynaPlot1.Axes.XAxis.To = 11000

		DynaPlot1.Axes.YAxis.From = -20
		DynaPlot1.Axes.YAxis.To = 5

		' define a dummy tolerance curve
		Ty(0) = 0
		Ty(1) = 0

		' The tolerance line runs from 0.5 to 20000, so it reaches past both ends of the axis;
		' UpdateStyle later replaces both Y values with the baseline.
		Tx(0) = 0.5
		Tx(1) = 10000 * 2

		' T is kept so that UpdateStyle can move this line when the baseline changes.
		T = DynaPlot1.ToleranceCurves.Add("TC1", Tx, Ty, -1, ToleranceType.Lower, True, True)
		T.Decoration = False

		'-------------------------------------------------------------------------------------------------
		Combo2.Items.Insert(0, "None")
		' Each combo index must match the Pointstyles index, because UpdateStyle looks up
		' Pointstyles(Combo2.SelectedIndex); adding or reordering an item means changing both
		' together.
		Pointstyles(0) = PointStyle.None

		Combo2.Items.Insert(1, "Dot")
		Pointstyles(1) = PointStyle.Dot

		Combo2.Items.Insert(2, "Bullet")
		Pointstyles(2) = PointStyle.Bullet

		Combo2.Items.Insert(3, "Cross")
		Pointstyles(3) = PointStyle.Cross

		Combo2.Items.Insert(4, "Box")
		Pointstyles(4) = PointStyle.Box

		Combo2.Items.Insert(5, "Triangle")
		Pointstyles(5) = PointStyle.Triangle

		Combo2.Items.Insert(6, "Inverted triangle")
		Pointstyles(6) = PointStyle.InvertedTriangle

		Combo2.Items.Insert(7, "Diamond")
		Pointstyles(7) = PointStyle.Diamond

		Combo2.Items.Insert(8, "Star")
		Pointstyles(8) = PointStyle.Star

		Combo2.Items.Insert(9, "Vert. Line")
		Pointstyles(9) = PointStyle.VerticalLine

		Combo2.Items.Insert(10, "Horiz. Line")
		Pointstyles(10) = PointStyle.HorizontalLine

		Combo2.Items.Insert(11, "Circle")
		Pointstyles(11) = PointStyle.Circle

		Combo2.Items.Insert(12, "Square")
		Pointstyles(12) = PointStyle.Square

		Combo2.Items.Insert(13, "Bitmap")
		Pointstyles(13) = PointStyle.Bitmap

		'-------------------------------------------------------------------------------------------------

		Combo3.Items.Insert(0, "None")
		' Same pairing for interpolation: Combo3 index n selects Interpolmethods(n).
		Interpolmethods(0) = InterpolationMethod.None

		Combo3.Items.Insert(1, "Line")
		Interpolmethods(1) = InterpolationMethod.Line

		Combo3.Items.Insert(2, "Step")
		Interpolmethods(2) = InterpolationMethod.Step

		'-------------------------------------------------------------------------------------------------
		' initialising data

		NewData()

		'-------------------------------------------------------------------------------------------------

		InitLinestyleCombo(LinestyleCombo)
		' Both combos share one Linestyles array; the second call writes the same six values
		' again.
		InitLinestyleCombo(LinestyleFailCombo)


		' These selections fire the change handlers, but m_bIsInitialising is still True, so none
		' of them reaches UpdateStyle. The defaults are no markers, Step interpolation, solid
		' pens, band from bottom, and Band plus FilledBand.
		Combo2.SelectedIndex = 0
		Combo3.SelectedIndex = 2

		LinestyleCombo.SelectedIndex = 0
		LinestyleFailCombo.SelectedIndex = 0

		_Option1_1.Checked = True

		_Check1_0.CheckState = CheckState.Checked
		_Check1_1.CheckState = CheckState.Checked

		' Cleared before the direct handler calls below, because those handlers return early while
		' it is set.
		m_bIsInitialising = False

		' Drives DynaPlot1_TimerEvent twice a second.
		DynaPlot1.Timer.Interval = 500
		DynaPlot1.Timer.Enable = True

		' Pushes the initial band-width text to the curve, or resets a zero value to 1.4.
		BandWidthEdit_TextChanged(BandWidthEdit, New System.EventArgs())
		' Go starts False, so this toggle sets it True and labels the button Stop, and the
		' animation runs from the start.
		Command1_Click(Command1, New System.EventArgs())

		' Applies all the control settings once, since every guarded event above skipped this
		' step.
		UpdateStyle()
	End Sub


	'------------------------------------------------------------------------------------
	' ColorButton_Click() 
	Private Sub ColorButton_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ColorButton.Click


		' The colour dialog opens preset to the pen's current colour, and its colour is then
		' written back to that pen.
		Dim PS As PenStyle = DynaPlot1.DataCurves(0).Curve.PenStyle
		CommonDialog1.Color = PS.Color
		CommonDialog1.ShowColor()
		PS.Color = CommonDialog1.Color
	End Sub


	'------------------------------------------------------------------------------------
	' ColorFailButton_Click() 
	Private Sub ColorFailButton_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ColorFailButton.Click
		' Same as ColorButton_Click but for the second pen, whose line style LinestyleFailCombo
		' sets.
		Dim PS As PenStyle = DynaPlot1.DataCurves(0).Curve.Penstyle2
		CommonDialog1.Color = PS.Color
		CommonDialog1.ShowColor()
		PS.Color = CommonDialog1.Color
	End Sub


	'------------------------------------------------------------------------------------
	' Combo2_SelectedIndexChanged() 
	Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
		If m_bIsInitialising Then
			Return
		End If
		UpdateStyle()
	End Sub


	'------------------------------------------------------------------------------------
	' Combo3_SelectedIndexChanged() 
	Private Sub Combo3_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Combo3.SelectedIndexChanged
		If m_bIsInitialising Then
			Return
		End If
		UpdateStyle()
	End Sub


	'------------------------------------------------------------------------------------
	' Command1_Click() 
	Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' Each click flips Go, and the caption names the action the next click will take.
		Go = Not (Go)
		If Go Then
			Command1.Text = "Stop"
		Else
			Command1.Text = "Start"
		End If
	End Sub


	'------------------------------------------------------------------------------------
	' NewData() 
	Private Sub NewData()
		' Gain is the ratio between neighbouring bins, 10000^(1/19) ≈ 1.624, so F goes from 1 at
		' bin 0 up to 10000 at bin 19. Using Fn alone gives that end point only because F0 is 1.
		Dim Gain As Double = Math.Exp(Math.Log(CDbl(Fn)) / CDbl(NumBins - 1))

		Dim Q As Double = 2
		Dim F As Double = F0

		Dim Noise As Double = 0
		For Bin As Short = 0 To NumBins - 1
			X(Bin) = F
			F = F * Gain

			' Rnd gives a value in [0, 1), so Q*Noise lies in [0, 2): Noise 0.5 gives 0 dB, 0.05
			' gives -20 dB, and values near 1 give about +6 dB.
			Noise = Rnd(1)
			Dim V As Double = 20 * Math.Log(CDbl(Q * Noise)) / Math.Log(10) ' in dB
			' Exponential smoothing keeps 7/8 of the previous value and adds 1/8 of the new one;
			' previous -4 with V = 4 gives (-28 + 4) / 8 = -3. Y starts at 0 on the first call.
			Y(Bin) = (7 * Y(Bin) + V) / CDbl(8)
		Next

		' The first call creates the curve and stores it in K. Later calls reuse curve 0 and hand
		' it the refilled arrays. The BAND style set here is overwritten by UpdateStyle.
		If DynaPlot1.DataCurves.Count = 0 Then
			K = DynaPlot1.DataCurves.Add("Curve1", X, Y, -1, True)
			K.Curve.Style = CurveStyles.BAND
			K.Curve.BaseLineY = 0
			K.Curve.Bitmap = "..\..\..\dynaplot.bmp"
		Else
			K = DynaPlot1.DataCurves(0)
			K.Curve.UpdateData(X, Y, -1)
		End If
	End Sub


	'------------------------------------------------------------------------------------
	' UpdateStyle() 
	Private Sub UpdateStyle()
		' Starts from no flags and ORs in one flag per checked box, so unchecking a box removes
		' its flag. With _Option1_0 selected, neither BandFromBottom nor BandFromTop is added.
		Dim Style As CurveStyles = 0
		If CBool(_Check1_0.CheckState) Then
			Style = Style Or CurveStyles.Band
		End If
		If CBool(_Check1_1.CheckState) Then
			Style = Style Or CurveStyles.FilledBand
		End If
		If CBool(_Check1_2.CheckState) Then
			Style = Style Or CurveStyles.EDGE
		End If
		If CBool(_Check1_3.CheckState) Then
			Style = Style Or CurveStyles.BandsSeparated
		End If
		If CBool(_Check1_4.CheckState) Then
			Style = Style Or CurveStyles.BandWidth
		End If

		If _Option1_1.Checked Then
			Style = Style Or CurveStyles.BandFromBottom
		End If
		If _Option1_2.Checked Then
			Style = Style Or CurveStyles.BandFromTop
		End If

		K.Curve.Style = Style

		' SelectedIndex is -1 when nothing is selected; the curve then keeps its current value.
		If Combo2.SelectedIndex >= 0 Then
			K.Curve.PointStyle = Pointstyles(Combo2.SelectedIndex)
		End If

		If Combo3.SelectedIndex >= 0 Then
			K.Curve.InterpolationMethod = Interpolmethods(Combo3.SelectedIndex)
		End If

		If LinestyleCombo.SelectedIndex >= 0 Then
			K.Curve.PenStyle.Style = Linestyles(LinestyleCombo.SelectedIndex)
		End If

		If LinestyleFailCombo.SelectedIndex >= 0 Then
			K.Curve.Penstyle2.Style = Linestyles(LinestyleFailCombo.SelectedIndex)
		End If

		' Val reads the leading number, so "3abc" gives 3 and non-numeric text gives 0. The
		' tolerance line is moved to the same height so that it marks the baseline.
		K.Curve.BaseLineY = Val(BaselineEdit.Text)

		Ty(0) = Val(BaselineEdit.Text)
		Ty(1) = Val(BaselineEdit.Text)

		T.Curve.UpdateData(Tx, Ty, -1)
	End Sub


	'------------------------------------------------------------------------------------
	' BandWidthEdit_TextChanged() 
	Private Sub BandWidthEdit_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BandWidthEdit.TextChanged

		If m_bIsInitialising Then
			Return
		End If

		' A zero value, which includes empty or non-numeric text, is replaced with 1.4. Setting
		' Text re-enters this handler, which then stores 1.4 as the band width.
		If Val(BandWidthEdit.Text) = 0 Then
			BandWidthEdit.Text = "1.4"
			Beep()
		Else
			K.Curve.BandWidth = Val(BandWidthEdit.Text)
		End If
	End Sub


	'------------------------------------------------------------------------------------
	' Form1_MouseDown() 
	Private Sub Form1_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
		' Right is &H200000 and Left is &H100000 in MouseButtons, so integer division gives 2 for
		' a right click and 1 for a left click.
		Dim Button As Short = CShort(eventArgs.Button \ &H100000)
		Select Case Button
			Case 2
				'--[DynaPlot]---------------------------------
				' Sends the graph to the clipboard
				DynaPlot1.ToClipboard()
				'--------------------------------------------- 
		End Select
	End Sub


	'------------------------------------------------------------------------------------
	' LinestyleCombo_SelectedIndexChanged() 
	Private Sub LinestyleCombo_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LinestyleCombo.SelectedIndexChanged
		If m_bIsInitialising Then
			Return
		End If
		UpdateStyle()
	End Sub


	'------------------------------------------------------------------------------------
	' LinestyleFailCombo_SelectedIndexChanged() 
	Private Sub LinestyleFailCombo_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LinestyleFailCombo.SelectedIndexChanged
		If m_bIsInitialising Then
			Return
		End If
		UpdateStyle()
	End Sub


	'------------------------------------------------------------------------------------
	' HelpButton_Renamed_Click() 
	Private Sub HelpButton_Renamed_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
		' Opens the compiled help file at the topic for this demo.
		System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, System.Windows.Forms.HelpNavigator.TopicId, HTMLTopicID)
	End Sub


	'------------------------------------------------------------------------------------
	' InitLinestyleCombo() 
	Private Sub InitLinestyleCombo(ByRef Combo As System.Windows.Forms.ComboBox)
		' Items.Add appends, so the combo must start empty for its indexes 0 to 5 to line up with
		' Linestyles.
		Combo.Items.Add("Solid")
		Linestyles(0) = LineStyle.SOLID

		Combo.Items.Add("Dash")
		Linestyles(1) = LineStyle.DASH

		Combo.Items.Add("Dot")
		Linestyles(2) = LineStyle.DOT

		Combo.Items.Add("Dash-Dot")
		Linestyles(3) = LineStyle.DashDot

		Combo.Items.Add("Dash-Dot-Dot")
		Linestyles(4) = LineStyle.DashDotDot

		Combo.Items.Add("Invisible")
		Linestyles(5) = LineStyle.INVISIBLE
	End Sub


	'------------------------------------------------------------------------------------
	' BaselineEdit_TextChanged() 
	Private Sub BaselineEdit_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BaselineEdit.TextChanged
		If m_bIsInitialising Then
			Return
		End If
		UpdateStyle()
	End Sub


	'------------------------------------------------------------------------------------
	' Check1_CheckStateChanged() 
	Private Sub Check1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal index As Short)


		If m_bIsInitialising Then
			Return
		End If
		UpdateStyle()

		' The band-width box is editable only while the BandWidth flag box is checked. The index
		' argument is not used.
		BandWidthEdit.Enabled = CBool(_Check1_4.CheckState)
	End Sub


	'------------------------------------------------------------------------------------
	' _Check1_0_CheckedChanged() 
	Private Sub _Check1_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Check1_0.CheckedChanged
		Check1_CheckStateChanged(sender, e, 0)
	End Sub


	'------------------------------------------------------------------------------------
	' _Check1_1_CheckedChanged() 
	Private Sub _Check1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Check1_1.CheckedChanged
		Check1_CheckStateChanged(sender, e, 1)
	End Sub


	'------------------------------------------------------------------------------------
	' _Check1_2_CheckedChanged() 
	Private Sub _Check1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Check1_2.CheckedChanged
		Check1_CheckStateChanged(sender, e, 2)
	End Sub


	'------------------------------------------------------------------------------------
	' _Check1_3_CheckedChanged() 
	Private Sub _Check1_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Check1_3.CheckedChanged
		Check1_CheckStateChanged(sender, e, 3)
	End Sub


	'------------------------------------------------------------------------------------
	' _Check1_4_CheckedChanged() 
	Private Sub _Check1_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Check1_4.CheckedChanged
		Check1_CheckStateChanged(sender, e, 4)
	End Sub


	'------------------------------------------------------------------------------------
	' Option1_CheckedChanged() 
	Private Sub Option1_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs, ByVal index As Short)
		If m_bIsInitialising Then
			Return
		End If
		' Checked is late-bound on the sender. Both the radio button that clears and the one that
		' sets raise the event, so this check makes UpdateStyle run once per change. The baseline
		' is editable only for option 0.
		If eventSender.Checked Then
			BaselineEdit.Enabled = _Option1_0.Checked
			UpdateStyle()
		End If
	End Sub


	'------------------------------------------------------------------------------------
	' _Option1_0_CheckedChanged() 
	Private Sub _Option1_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option1_0.CheckedChanged
		Option1_CheckedChanged(sender, e, 0)
	End Sub


	'------------------------------------------------------------------------------------
	' _Option1_1_CheckedChanged() 
	Private Sub _Option1_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option1_1.CheckedChanged
		Option1_CheckedChanged(sender, e, 1)
	End Sub


	'------------------------------------------------------------------------------------
	' _Option1_2_CheckedChanged() 
	Private Sub _Option1_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Option1_2.CheckedChanged
		Option1_CheckedChanged(sender, e, 2)
	End Sub


	'------------------------------------------------------------------------------------
	' DynaPlot1_TimerEvent() 
	Private Sub DynaPlot1_TimerEvent(ByVal sender As Object, ByVal e As DynaPlot.TimerEventArgs) Handles DynaPlot1.TimerEvent
		' The timer keeps running even when paused; Go only decides whether new data is produced.
		If Go Then
			NewData()
		End If
	End Sub

	''' <summary>
	''' Set in the constructor before InitializeComponent and cleared near the end of Form1_Load.
	''' </summary>
	Private m_bIsInitialising As Boolean

	'--[DynaPlot]--------------------------------

	Private K As DataCurve
	''' <summary>
	''' K and T are set in NewData and Form1_Load; UpdateStyle uses both and needs them set first.
	''' </summary>
	Private T As ToleranceCurve


	' Defined in the HTML Help Workshop
	Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
	Private Const HTMLTopicID As String = "218"

	'-------------------------------------------
	Private Const F0 As Short = 1
	Private Const Fn As Short = 10000
	''' <summary>
	''' With upper bounds of NumBins - 1, X and Y hold exactly 20 points each.
	''' </summary>
	Private Const NumBins As Short = 20

	Private X(NumBins - 1) As Double
	Private Y(NumBins - 1) As Double
	Private Tx(1) As Double
	Private Ty(1) As Double
	Private Go As Boolean

	''' <summary>
	''' The upper bounds 13, 2 and 5 give 14, 3 and 6 entries, matching the items added to the
	''' combos.
	''' </summary>
	Private Pointstyles(13) As PointStyle
	Private Interpolmethods(2) As InterpolationMethod
	Private Linestyles(5) As LineStyle

End Class
