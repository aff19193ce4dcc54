<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form1
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents HelpButton_Renamed As System.Windows.Forms.Button
	Friend WithEvents DynaPlot1 As DynaPlot.DynaPlot
	Friend WithEvents DynaPlot2 As DynaPlot.DynaPlot
	Friend WithEvents DynaPlot3 As DynaPlot.DynaPlot
	Friend WithEvents DynaPlot4 As DynaPlot.DynaPlot
	Friend WithEvents DynaPlot5 As DynaPlot.DynaPlot
    Friend WithEvents CheckSync As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpButton_Renamed = New System.Windows.Forms.Button
        Me.DynaPlot1 = New DynaPlot.DynaPlot
        Me.DynaPlot2 = New DynaPlot.DynaPlot
        Me.DynaPlot3 = New DynaPlot.DynaPlot
        Me.DynaPlot4 = New DynaPlot.DynaPlot
        Me.DynaPlot5 = New DynaPlot.DynaPlot
        Me.CheckSync = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'HelpButton_Renamed
        '
        Me.HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton_Renamed.Location = New System.Drawing.Point(248, 408)
        Me.HelpButton_Renamed.Name = "HelpButton_Renamed"
        Me.HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton_Renamed.Size = New System.Drawing.Size(57, 25)
        Me.HelpButton_Renamed.TabIndex = 0
        Me.HelpButton_Renamed.Text = "Help"
        '
        'DynaPlot1
        '
        Me.DynaPlot1.Axes.XAxis.StringFrom = "-1,1"
        Me.DynaPlot1.Axes.XAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Axes.Y1Axis.StringFrom = "-21"
        Me.DynaPlot1.Axes.Y1Axis.StringTo = "220"
        Me.DynaPlot1.Axes.Y1Axis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Axes.Y1Axis.Visible = False
        Me.DynaPlot1.Axes.YAxis.StringFrom = "-1,1"
        Me.DynaPlot1.Axes.YAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Chart.Background.Bitmap = ""
        Me.DynaPlot1.Chart.Background.Color = System.Drawing.SystemColors.Control
        Me.DynaPlot1.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot1.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
        Me.DynaPlot1.Chart.Border.MaxWidth = 4
        Me.DynaPlot1.Chart.Border.SizingFactor = 30
        Me.DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.Sunken
        Me.DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.Sunken
        Me.DynaPlot1.Chart.TextDescriptor.Cursor.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DynaPlot1.Chart.TextDescriptor.Legend.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.Title.SizingFactor = 80
        Me.DynaPlot1.Chart.TextDescriptor.Title.Text = "Title"
        Me.DynaPlot1.Chart.TextDescriptor.XNumbers.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.XText.MaxFontSize = 25
        Me.DynaPlot1.Chart.TextDescriptor.XText.SizingFactor = 60
        Me.DynaPlot1.Chart.TextDescriptor.XText.Text = "XText"
        Me.DynaPlot1.Chart.TextDescriptor.XUnit.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.XUnit.Text = "XUnit"
        Me.DynaPlot1.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.Y1Text.Orientation = -90
        Me.DynaPlot1.Chart.TextDescriptor.Y1Text.SizingFactor = 60
        Me.DynaPlot1.Chart.TextDescriptor.Y1Text.Text = "Y1Text"
        Me.DynaPlot1.Chart.TextDescriptor.Y1Unit.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit"
        Me.DynaPlot1.Chart.TextDescriptor.YNumbers.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.YText.Orientation = 90
        Me.DynaPlot1.Chart.TextDescriptor.YText.SizingFactor = 60
        Me.DynaPlot1.Chart.TextDescriptor.YText.Text = "YText"
        Me.DynaPlot1.Chart.TextDescriptor.YUnit.SizingFactor = 20
        Me.DynaPlot1.Chart.TextDescriptor.YUnit.Text = "YUnit"
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot1.Legend.EnableSelection = True
        Me.DynaPlot1.Location = New System.Drawing.Point(8, 16)
        Me.DynaPlot1.Logo = ""
        Me.DynaPlot1.Name = "DynaPlot1"
        Me.DynaPlot1.Plot.Background.Bitmap = ""
        Me.DynaPlot1.Plot.Background.Color = System.Drawing.Color.Black
        Me.DynaPlot1.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot1.Plot.Border.ColorHighlight = System.Drawing.Color.Blue
        Me.DynaPlot1.Plot.Border.MaxWidth = 4
        Me.DynaPlot1.Plot.Border.SizingFactor = 40
        Me.DynaPlot1.Plot.Border.Type = DynaPlot.BorderType.Raised
        Me.DynaPlot1.Plot.Border.TypeHighlight = DynaPlot.BorderType.Raised
        Me.DynaPlot1.Plot.Pens.ActiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.InactiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Dash, 1)
        Me.DynaPlot1.Plot.Pens.XMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.XMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot1.Plot.Pens.Y1Major = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.Y1Minor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot1.Plot.Pens.YMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.YMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot1.Size = New System.Drawing.Size(216, 128)
        Me.DynaPlot1.TabIndex = 1
        Me.DynaPlot1.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        '
        'DynaPlot2
        '
        Me.DynaPlot2.Axes.XAxis.StringFrom = "-1,1"
        Me.DynaPlot2.Axes.XAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot2.Axes.Y1Axis.StringFrom = "-21"
        Me.DynaPlot2.Axes.Y1Axis.StringTo = "220"
        Me.DynaPlot2.Axes.Y1Axis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot2.Axes.Y1Axis.Visible = False
        Me.DynaPlot2.Axes.YAxis.StringFrom = "-1,1"
        Me.DynaPlot2.Axes.YAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot2.Chart.Background.Bitmap = ""
        Me.DynaPlot2.Chart.Background.Color = System.Drawing.SystemColors.Control
        Me.DynaPlot2.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot2.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
        Me.DynaPlot2.Chart.Border.MaxWidth = 4
        Me.DynaPlot2.Chart.Border.SizingFactor = 30
        Me.DynaPlot2.Chart.Border.Type = DynaPlot.BorderType.Sunken
        Me.DynaPlot2.Chart.Border.TypeHighlight = DynaPlot.BorderType.Sunken
        Me.DynaPlot2.Chart.TextDescriptor.Cursor.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DynaPlot2.Chart.TextDescriptor.Legend.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.Title.SizingFactor = 80
        Me.DynaPlot2.Chart.TextDescriptor.Title.Text = "Title"
        Me.DynaPlot2.Chart.TextDescriptor.XNumbers.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.XText.MaxFontSize = 25
        Me.DynaPlot2.Chart.TextDescriptor.XText.SizingFactor = 60
        Me.DynaPlot2.Chart.TextDescriptor.XText.Text = "XText"
        Me.DynaPlot2.Chart.TextDescriptor.XUnit.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.XUnit.Text = "XUnit"
        Me.DynaPlot2.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.Y1Text.Orientation = -90
        Me.DynaPlot2.Chart.TextDescriptor.Y1Text.SizingFactor = 60
        Me.DynaPlot2.Chart.TextDescriptor.Y1Text.Text = "Y1Text"
        Me.DynaPlot2.Chart.TextDescriptor.Y1Unit.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit"
        Me.DynaPlot2.Chart.TextDescriptor.YNumbers.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.YText.Orientation = 90
        Me.DynaPlot2.Chart.TextDescriptor.YText.SizingFactor = 60
        Me.DynaPlot2.Chart.TextDescriptor.YText.Text = "YText"
        Me.DynaPlot2.Chart.TextDescriptor.YUnit.SizingFactor = 20
        Me.DynaPlot2.Chart.TextDescriptor.YUnit.Text = "YUnit"
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot2.Legend.EnableSelection = True
        Me.DynaPlot2.Location = New System.Drawing.Point(16, 160)
        Me.DynaPlot2.Logo = ""
        Me.DynaPlot2.Name = "DynaPlot2"
        Me.DynaPlot2.Plot.Background.Bitmap = ""
        Me.DynaPlot2.Plot.Background.Color = System.Drawing.Color.Black
        Me.DynaPlot2.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot2.Plot.Border.ColorHighlight = System.Drawing.Color.Blue
        Me.DynaPlot2.Plot.Border.MaxWidth = 4
        Me.DynaPlot2.Plot.Border.SizingFactor = 40
        Me.DynaPlot2.Plot.Border.Type = DynaPlot.BorderType.Raised
        Me.DynaPlot2.Plot.Border.TypeHighlight = DynaPlot.BorderType.Raised
        Me.DynaPlot2.Plot.Pens.ActiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot2.Plot.Pens.InactiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Dash, 1)
        Me.DynaPlot2.Plot.Pens.XMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot2.Plot.Pens.XMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot2.Plot.Pens.Y1Major = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot2.Plot.Pens.Y1Minor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot2.Plot.Pens.YMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot2.Plot.Pens.YMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot2.Size = New System.Drawing.Size(208, 128)
        Me.DynaPlot2.TabIndex = 2
        Me.DynaPlot2.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        '
        'DynaPlot3
        '
        Me.DynaPlot3.Axes.XAxis.StringFrom = "-1,1"
        Me.DynaPlot3.Axes.XAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot3.Axes.Y1Axis.StringFrom = "-21"
        Me.DynaPlot3.Axes.Y1Axis.StringTo = "220"
        Me.DynaPlot3.Axes.Y1Axis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot3.Axes.Y1Axis.Visible = False
        Me.DynaPlot3.Axes.YAxis.StringFrom = "-1,1"
        Me.DynaPlot3.Axes.YAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot3.Chart.Background.Bitmap = ""
        Me.DynaPlot3.Chart.Background.Color = System.Drawing.SystemColors.Control
        Me.DynaPlot3.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot3.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
        Me.DynaPlot3.Chart.Border.MaxWidth = 4
        Me.DynaPlot3.Chart.Border.SizingFactor = 30
        Me.DynaPlot3.Chart.Border.Type = DynaPlot.BorderType.Sunken
        Me.DynaPlot3.Chart.Border.TypeHighlight = DynaPlot.BorderType.Sunken
        Me.DynaPlot3.Chart.TextDescriptor.Cursor.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DynaPlot3.Chart.TextDescriptor.Legend.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.Title.SizingFactor = 80
        Me.DynaPlot3.Chart.TextDescriptor.Title.Text = "Title"
        Me.DynaPlot3.Chart.TextDescriptor.XNumbers.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.XText.MaxFontSize = 25
        Me.DynaPlot3.Chart.TextDescriptor.XText.SizingFactor = 60
        Me.DynaPlot3.Chart.TextDescriptor.XText.Text = "XText"
        Me.DynaPlot3.Chart.TextDescriptor.XUnit.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.XUnit.Text = "XUnit"
        Me.DynaPlot3.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.Y1Text.Orientation = -90
        Me.DynaPlot3.Chart.TextDescriptor.Y1Text.SizingFactor = 60
        Me.DynaPlot3.Chart.TextDescriptor.Y1Text.Text = "Y1Text"
        Me.DynaPlot3.Chart.TextDescriptor.Y1Unit.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit"
        Me.DynaPlot3.Chart.TextDescriptor.YNumbers.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.YText.Orientation = 90
        Me.DynaPlot3.Chart.TextDescriptor.YText.SizingFactor = 60
        Me.DynaPlot3.Chart.TextDescriptor.YText.Text = "YText"
        Me.DynaPlot3.Chart.TextDescriptor.YUnit.SizingFactor = 20
        Me.DynaPlot3.Chart.TextDescriptor.YUnit.Text = "YUnit"
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot3.Legend.EnableSelection = True
        Me.DynaPlot3.Location = New System.Drawing.Point(288, 32)
        Me.DynaPlot3.Logo = ""
        Me.DynaPlot3.Name = "DynaPlot3"
        Me.DynaPlot3.Plot.Background.Bitmap = ""
        Me.DynaPlot3.Plot.Background.Color = System.Drawing.Color.Black
        Me.DynaPlot3.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot3.Plot.Border.ColorHighlight = System.Drawing.Color.Blue
        Me.DynaPlot3.Plot.Border.MaxWidth = 4
        Me.DynaPlot3.Plot.Border.SizingFactor = 40
        Me.DynaPlot3.Plot.Border.Type = DynaPlot.BorderType.Raised
        Me.DynaPlot3.Plot.Border.TypeHighlight = DynaPlot.BorderType.Raised
        Me.DynaPlot3.Plot.Pens.ActiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot3.Plot.Pens.InactiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Dash, 1)
        Me.DynaPlot3.Plot.Pens.XMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot3.Plot.Pens.XMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot3.Plot.Pens.Y1Major = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot3.Plot.Pens.Y1Minor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot3.Plot.Pens.YMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot3.Plot.Pens.YMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot3.Size = New System.Drawing.Size(216, 112)
        Me.DynaPlot3.TabIndex = 3
        Me.DynaPlot3.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        '
        'DynaPlot4
        '
        Me.DynaPlot4.Axes.XAxis.StringFrom = "-1,1"
        Me.DynaPlot4.Axes.XAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot4.Axes.Y1Axis.StringFrom = "-21"
        Me.DynaPlot4.Axes.Y1Axis.StringTo = "220"
        Me.DynaPlot4.Axes.Y1Axis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot4.Axes.Y1Axis.Visible = False
        Me.DynaPlot4.Axes.YAxis.StringFrom = "-1,1"
        Me.DynaPlot4.Axes.YAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot4.Chart.Background.Bitmap = ""
        Me.DynaPlot4.Chart.Background.Color = System.Drawing.SystemColors.Control
        Me.DynaPlot4.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot4.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
        Me.DynaPlot4.Chart.Border.MaxWidth = 4
        Me.DynaPlot4.Chart.Border.SizingFactor = 30
        Me.DynaPlot4.Chart.Border.Type = DynaPlot.BorderType.Sunken
        Me.DynaPlot4.Chart.Border.TypeHighlight = DynaPlot.BorderType.Sunken
        Me.DynaPlot4.Chart.TextDescriptor.Cursor.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DynaPlot4.Chart.TextDescriptor.Legend.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.Title.SizingFactor = 80
        Me.DynaPlot4.Chart.TextDescriptor.Title.Text = "Title"
        Me.DynaPlot4.Chart.TextDescriptor.XNumbers.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.XText.MaxFontSize = 25
        Me.DynaPlot4.Chart.TextDescriptor.XText.SizingFactor = 60
        Me.DynaPlot4.Chart.TextDescriptor.XText.Text = "XText"
        Me.DynaPlot4.Chart.TextDescriptor.XUnit.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.XUnit.Text = "XUnit"
        Me.DynaPlot4.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.Y1Text.Orientation = -90
        Me.DynaPlot4.Chart.TextDescriptor.Y1Text.SizingFactor = 60
        Me.DynaPlot4.Chart.TextDescriptor.Y1Text.Text = "Y1Text"
        Me.DynaPlot4.Chart.TextDescriptor.Y1Unit.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit"
        Me.DynaPlot4.Chart.TextDescriptor.YNumbers.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.YText.Orientation = 90
        Me.DynaPlot4.Chart.TextDescriptor.YText.SizingFactor = 60
        Me.DynaPlot4.Chart.TextDescriptor.YText.Text = "YText"
        Me.DynaPlot4.Chart.TextDescriptor.YUnit.SizingFactor = 20
        Me.DynaPlot4.Chart.TextDescriptor.YUnit.Text = "YUnit"
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot4.Legend.EnableSelection = True
        Me.DynaPlot4.Location = New System.Drawing.Point(544, 32)
        Me.DynaPlot4.Logo = ""
        Me.DynaPlot4.Name = "DynaPlot4"
        Me.DynaPlot4.Plot.Background.Bitmap = ""
        Me.DynaPlot4.Plot.Background.Color = System.Drawing.Color.Black
        Me.DynaPlot4.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot4.Plot.Border.ColorHighlight = System.Drawing.Color.Blue
        Me.DynaPlot4.Plot.Border.MaxWidth = 4
        Me.DynaPlot4.Plot.Border.SizingFactor = 40
        Me.DynaPlot4.Plot.Border.Type = DynaPlot.BorderType.Raised
        Me.DynaPlot4.Plot.Border.TypeHighlight = DynaPlot.BorderType.Raised
        Me.DynaPlot4.Plot.Pens.ActiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot4.Plot.Pens.InactiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Dash, 1)
        Me.DynaPlot4.Plot.Pens.XMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot4.Plot.Pens.XMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot4.Plot.Pens.Y1Major = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot4.Plot.Pens.Y1Minor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot4.Plot.Pens.YMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot4.Plot.Pens.YMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot4.Size = New System.Drawing.Size(192, 120)
        Me.DynaPlot4.TabIndex = 4
        Me.DynaPlot4.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        '
        'DynaPlot5
        '
        Me.DynaPlot5.Axes.XAxis.StringFrom = "-1,1"
        Me.DynaPlot5.Axes.XAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot5.Axes.Y1Axis.StringFrom = "-21"
        Me.DynaPlot5.Axes.Y1Axis.StringTo = "220"
        Me.DynaPlot5.Axes.Y1Axis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot5.Axes.Y1Axis.Visible = False
        Me.DynaPlot5.Axes.YAxis.StringFrom = "-1,1"
        Me.DynaPlot5.Axes.YAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot5.Chart.Background.Bitmap = ""
        Me.DynaPlot5.Chart.Background.Color = System.Drawing.SystemColors.Control
        Me.DynaPlot5.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot5.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
        Me.DynaPlot5.Chart.Border.MaxWidth = 4
        Me.DynaPlot5.Chart.Border.SizingFactor = 30
        Me.DynaPlot5.Chart.Border.Type = DynaPlot.BorderType.Sunken
        Me.DynaPlot5.Chart.Border.TypeHighlight = DynaPlot.BorderType.Sunken
        Me.DynaPlot5.Chart.TextDescriptor.Cursor.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DynaPlot5.Chart.TextDescriptor.Legend.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.Title.SizingFactor = 80
        Me.DynaPlot5.Chart.TextDescriptor.Title.Text = "Title"
        Me.DynaPlot5.Chart.TextDescriptor.XNumbers.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.XText.MaxFontSize = 25
        Me.DynaPlot5.Chart.TextDescriptor.XText.SizingFactor = 60
        Me.DynaPlot5.Chart.TextDescriptor.XText.Text = "XText"
        Me.DynaPlot5.Chart.TextDescriptor.XUnit.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.XUnit.Text = "XUnit"
        Me.DynaPlot5.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.Y1Text.Orientation = -90
        Me.DynaPlot5.Chart.TextDescriptor.Y1Text.SizingFactor = 60
        Me.DynaPlot5.Chart.TextDescriptor.Y1Text.Text = "Y1Text"
        Me.DynaPlot5.Chart.TextDescriptor.Y1Unit.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit"
        Me.DynaPlot5.Chart.TextDescriptor.YNumbers.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.YText.Orientation = 90
        Me.DynaPlot5.Chart.TextDescriptor.YText.SizingFactor = 60
        Me.DynaPlot5.Chart.TextDescriptor.YText.Text = "YText"
        Me.DynaPlot5.Chart.TextDescriptor.YUnit.SizingFactor = 20
        Me.DynaPlot5.Chart.TextDescriptor.YUnit.Text = "YUnit"
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.DynaPlot5.Legend.EnableSelection = True
        Me.DynaPlot5.Location = New System.Drawing.Point(16, 312)
        Me.DynaPlot5.Logo = ""
        Me.DynaPlot5.Name = "DynaPlot5"
        Me.DynaPlot5.Plot.Background.Bitmap = ""
        Me.DynaPlot5.Plot.Background.Color = System.Drawing.Color.Black
        Me.DynaPlot5.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot5.Plot.Border.ColorHighlight = System.Drawing.Color.Blue
        Me.DynaPlot5.Plot.Border.MaxWidth = 4
        Me.DynaPlot5.Plot.Border.SizingFactor = 40
        Me.DynaPlot5.Plot.Border.Type = DynaPlot.BorderType.Raised
        Me.DynaPlot5.Plot.Border.TypeHighlight = DynaPlot.BorderType.Raised
        Me.DynaPlot5.Plot.Pens.ActiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot5.Plot.Pens.InactiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Dash, 1)
        Me.DynaPlot5.Plot.Pens.XMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot5.Plot.Pens.XMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot5.Plot.Pens.Y1Major = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot5.Plot.Pens.Y1Minor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot5.Plot.Pens.YMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot5.Plot.Pens.YMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot5.Size = New System.Drawing.Size(208, 128)
        Me.DynaPlot5.TabIndex = 5
        Me.DynaPlot5.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        '
        'CheckSync
        '
        Me.CheckSync.Location = New System.Drawing.Point(336, 416)
        Me.CheckSync.Name = "CheckSync"
        Me.CheckSync.Size = New System.Drawing.Size(104, 16)
        Me.CheckSync.TabIndex = 6
        Me.CheckSync.Text = "Synchronisation On"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(776, 461)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckSync, Me.DynaPlot5, Me.DynaPlot4, Me.DynaPlot3, Me.DynaPlot2, Me.DynaPlot1, Me.HelpButton_Renamed})
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "Form1"
        Me.Text = "SynchronizedCharts"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
