Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

	'------------------------------------------------------------------------------------
	' Dispose() 
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'IContainer based data and components 
	Private components As System.ComponentModel.IContainer

	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BehindGrid As System.Windows.Forms.CheckBox
	Public WithEvents LinestyleCombo As System.Windows.Forms.ComboBox
	Public WithEvents LinestyleFailCombo As System.Windows.Forms.ComboBox
	Public WithEvents HelpButton_Renamed As System.Windows.Forms.Button
	Public WithEvents CommonDialog1 As AxMSComDlg.AxCommonDialog
	Public WithEvents ColorFailButton As System.Windows.Forms.Button
	Public WithEvents BaselineEdit As System.Windows.Forms.TextBox
	Public WithEvents ColorButton As System.Windows.Forms.Button
	Public WithEvents BandWidthEdit As System.Windows.Forms.TextBox
	Public WithEvents _Check1_4 As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Combo3 As System.Windows.Forms.ComboBox
	Public WithEvents _Check1_0 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_1 As System.Windows.Forms.CheckBox
	Public WithEvents _Check1_2 As System.Windows.Forms.CheckBox
	Public WithEvents _Option1_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Check1_3 As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents DynaPlot1 As DynaPlot.DynaPlot

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.BehindGrid = New System.Windows.Forms.CheckBox()
		Me.LinestyleCombo = New System.Windows.Forms.ComboBox()
		Me.LinestyleFailCombo = New System.Windows.Forms.ComboBox()
		Me.HelpButton_Renamed = New System.Windows.Forms.Button()
		Me.CommonDialog1 = New AxMSComDlg.AxCommonDialog()
		Me.ColorFailButton = New System.Windows.Forms.Button()
		Me.BaselineEdit = New System.Windows.Forms.TextBox()
		Me.ColorButton = New System.Windows.Forms.Button()
		Me.BandWidthEdit = New System.Windows.Forms.TextBox()
		Me._Check1_4 = New System.Windows.Forms.CheckBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Combo2 = New System.Windows.Forms.ComboBox()
		Me.Combo3 = New System.Windows.Forms.ComboBox()
		Me._Check1_0 = New System.Windows.Forms.CheckBox()
		Me._Check1_1 = New System.Windows.Forms.CheckBox()
		Me._Check1_2 = New System.Windows.Forms.CheckBox()
		Me._Option1_0 = New System.Windows.Forms.RadioButton()
		Me._Option1_1 = New System.Windows.Forms.RadioButton()
		Me._Option1_2 = New System.Windows.Forms.RadioButton()
		Me._Check1_3 = New System.Windows.Forms.CheckBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.DynaPlot1 = New DynaPlot.DynaPlot()
		CType(Me.CommonDialog1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.BehindGrid.BackColor = System.Drawing.SystemColors.Control
		Me.BehindGrid.Cursor = System.Windows.Forms.Cursors.Default
		Me.BehindGrid.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BehindGrid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BehindGrid.Location = New System.Drawing.Point(560, 60)
		Me.BehindGrid.Name = "BehindGrid"
		Me.BehindGrid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BehindGrid.Size = New System.Drawing.Size(89, 25)
		Me.BehindGrid.TabIndex = 24
		Me.BehindGrid.Text = "Behind Grid"
		Me.LinestyleCombo.BackColor = System.Drawing.SystemColors.Window
		Me.LinestyleCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LinestyleCombo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LinestyleCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LinestyleCombo.Location = New System.Drawing.Point(440, 8)
		Me.LinestyleCombo.Name = "LinestyleCombo"
		Me.LinestyleCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LinestyleCombo.Size = New System.Drawing.Size(105, 22)
		Me.LinestyleCombo.TabIndex = 21
		Me.LinestyleCombo.Text = "Combo1"
		Me.LinestyleFailCombo.BackColor = System.Drawing.SystemColors.Window
		Me.LinestyleFailCombo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LinestyleFailCombo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LinestyleFailCombo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LinestyleFailCombo.Location = New System.Drawing.Point(440, 32)
		Me.LinestyleFailCombo.Name = "LinestyleFailCombo"
		Me.LinestyleFailCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LinestyleFailCombo.Size = New System.Drawing.Size(105, 22)
		Me.LinestyleFailCombo.TabIndex = 20
		Me.LinestyleFailCombo.Text = "Combo1"
		Me.HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control
		Me.HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
		Me.HelpButton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.HelpButton_Renamed.Location = New System.Drawing.Point(64, 16)
		Me.HelpButton_Renamed.Name = "HelpButton_Renamed"
		Me.HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton_Renamed.Size = New System.Drawing.Size(49, 33)
		Me.HelpButton_Renamed.TabIndex = 19
		Me.HelpButton_Renamed.Text = "Help"
		Me.CommonDialog1.Enabled = True
		Me.CommonDialog1.Location = New System.Drawing.Point(600, 88)
		Me.CommonDialog1.Name = "CommonDialog1"
		Me.CommonDialog1.OcxState = CType(resources.GetObject("CommonDialog1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.CommonDialog1.Size = New System.Drawing.Size(32, 32)
		Me.CommonDialog1.TabIndex = 26
		Me.ColorFailButton.BackColor = System.Drawing.SystemColors.Control
		Me.ColorFailButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.ColorFailButton.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ColorFailButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ColorFailButton.Location = New System.Drawing.Point(552, 32)
		Me.ColorFailButton.Name = "ColorFailButton"
		Me.ColorFailButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ColorFailButton.Size = New System.Drawing.Size(81, 17)
		Me.ColorFailButton.TabIndex = 16
		Me.ColorFailButton.Text = "Color (FAIL)"
		Me.BaselineEdit.AcceptsReturn = True
		Me.BaselineEdit.AutoSize = False
		Me.BaselineEdit.BackColor = System.Drawing.SystemColors.Window
		Me.BaselineEdit.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.BaselineEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BaselineEdit.ForeColor = System.Drawing.SystemColors.WindowText
		Me.BaselineEdit.Location = New System.Drawing.Point(448, 88)
		Me.BaselineEdit.MaxLength = 0
		Me.BaselineEdit.Name = "BaselineEdit"
		Me.BaselineEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BaselineEdit.Size = New System.Drawing.Size(65, 19)
		Me.BaselineEdit.TabIndex = 15
		Me.BaselineEdit.Text = "0"
		Me.ColorButton.BackColor = System.Drawing.SystemColors.Control
		Me.ColorButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.ColorButton.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ColorButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ColorButton.Location = New System.Drawing.Point(552, 8)
		Me.ColorButton.Name = "ColorButton"
		Me.ColorButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ColorButton.Size = New System.Drawing.Size(81, 17)
		Me.ColorButton.TabIndex = 14
		Me.ColorButton.Text = "Color (PASS)"
		Me.BandWidthEdit.AcceptsReturn = True
		Me.BandWidthEdit.AutoSize = False
		Me.BandWidthEdit.BackColor = System.Drawing.SystemColors.Window
		Me.BandWidthEdit.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.BandWidthEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BandWidthEdit.ForeColor = System.Drawing.SystemColors.WindowText
		Me.BandWidthEdit.Location = New System.Drawing.Point(224, 88)
		Me.BandWidthEdit.MaxLength = 0
		Me.BandWidthEdit.Name = "BandWidthEdit"
		Me.BandWidthEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BandWidthEdit.Size = New System.Drawing.Size(49, 19)
		Me.BandWidthEdit.TabIndex = 12
		Me.BandWidthEdit.Text = "1.5"
		Me._Check1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_4.Checked = True
		Me._Check1_4.CheckState = System.Windows.Forms.CheckState.Checked
		Me._Check1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Check1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_4.Location = New System.Drawing.Point(224, 64)
		Me._Check1_4.Name = "_Check1_4"
		Me._Check1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_4.Size = New System.Drawing.Size(112, 17)
		Me._Check1_4.TabIndex = 11
		Me._Check1_4.Text = "Fixed band width"
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(8, 16)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(49, 33)
		Me.Command1.TabIndex = 9
		Me.Command1.Text = "Start"
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Location = New System.Drawing.Point(200, 8)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(113, 22)
		Me.Combo2.TabIndex = 8
		Me.Combo3.BackColor = System.Drawing.SystemColors.Window
		Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo3.Location = New System.Drawing.Point(200, 32)
		Me.Combo3.Name = "Combo3"
		Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo3.Size = New System.Drawing.Size(113, 22)
		Me.Combo3.TabIndex = 7
		Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_0.Location = New System.Drawing.Point(136, 64)
		Me._Check1_0.Name = "_Check1_0"
		Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_0.Size = New System.Drawing.Size(81, 17)
		Me._Check1_0.TabIndex = 6
		Me._Check1_0.Text = "Bands"
		Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_1.Location = New System.Drawing.Point(136, 88)
		Me._Check1_1.Name = "_Check1_1"
		Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_1.Size = New System.Drawing.Size(81, 17)
		Me._Check1_1.TabIndex = 5
		Me._Check1_1.Text = "Filled bands"
		Me._Check1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Check1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_2.Location = New System.Drawing.Point(16, 64)
		Me._Check1_2.Name = "_Check1_2"
		Me._Check1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_2.Size = New System.Drawing.Size(97, 17)
		Me._Check1_2.TabIndex = 4
		Me._Check1_2.Text = "Edge"
		Me._Option1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_0.Location = New System.Drawing.Point(448, 64)
		Me._Option1_0.Name = "_Option1_0"
		Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_0.Size = New System.Drawing.Size(96, 17)
		Me._Option1_0.TabIndex = 3
		Me._Option1_0.TabStop = True
		Me._Option1_0.Text = "From base line"
		Me._Option1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_1.Location = New System.Drawing.Point(360, 64)
		Me._Option1_1.Name = "_Option1_1"
		Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_1.Size = New System.Drawing.Size(89, 17)
		Me._Option1_1.TabIndex = 2
		Me._Option1_1.TabStop = True
		Me._Option1_1.Text = "From bottom"
		Me._Option1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Option1_2.Location = New System.Drawing.Point(360, 88)
		Me._Option1_2.Name = "_Option1_2"
		Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option1_2.Size = New System.Drawing.Size(81, 17)
		Me._Option1_2.TabIndex = 1
		Me._Option1_2.TabStop = True
		Me._Option1_2.Text = "From top"
		Me._Check1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Check1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_3.Location = New System.Drawing.Point(16, 88)
		Me._Check1_3.Name = "_Check1_3"
		Me._Check1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_3.Size = New System.Drawing.Size(105, 17)
		Me._Check1_3.TabIndex = 0
		Me._Check1_3.Text = "Bands separated"
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(352, 56)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(200, 57)
		Me.Frame1.TabIndex = 17
		Me.Frame1.TabStop = False
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 56)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(336, 57)
		Me.Frame2.TabIndex = 18
		Me.Frame2.TabStop = False
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(336, 8)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(96, 17)
		Me.Label3.TabIndex = 23
		Me.Label3.Text = "Line style (PASS)"
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(336, 32)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(88, 17)
		Me.Label4.TabIndex = 22
		Me.Label4.Text = "Line style (FAIL)"
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(136, 32)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(65, 17)
		Me.Label1.TabIndex = 13
		Me.Label1.Text = "Interpolation"
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(136, 8)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(65, 17)
		Me.Label2.TabIndex = 10
		Me.Label2.Text = "Point style"
		Me.DynaPlot1.Axes.XAxis.StringFrom = "-1,1"
		Me.DynaPlot1.Axes.XAxis.TimeFormat = "d" & vbLf & "T"
		Me.DynaPlot1.Axes.Y1Axis.StringFrom = "-21"
		Me.DynaPlot1.Axes.Y1Axis.StringTo = "220"
		Me.DynaPlot1.Axes.Y1Axis.TimeFormat = "d" & vbLf & "T"
		Me.DynaPlot1.Axes.Y1Axis.Visible = False
		Me.DynaPlot1.Axes.YAxis.StringFrom = "-1,1"
		Me.DynaPlot1.Axes.YAxis.TimeFormat = "d" & vbLf & "T"
		Me.DynaPlot1.Chart.Background.Bitmap = ""
		Me.DynaPlot1.Chart.Background.Color = System.Drawing.SystemColors.Control
		Me.DynaPlot1.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
		Me.DynaPlot1.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
		Me.DynaPlot1.Chart.Border.MaxWidth = 4
		Me.DynaPlot1.Chart.Border.SizingFactor = 30
		Me.DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.Plain
		Me.DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.Plain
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
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 255, 0), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 255), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 0), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 255, 255), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(128, 128, 0), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 0, 255), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 192, 0), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 128), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.DataCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(128, 0, 128), DynaPlot.LineStyle.SOLID, 1))
		Me.DynaPlot1.Legend.EnableSelection = True
		Me.DynaPlot1.Location = New System.Drawing.Point(8, 120)
		Me.DynaPlot1.Logo = ""
		Me.DynaPlot1.Name = "DynaPlot1"
		Me.DynaPlot1.Plot.Background.Bitmap = ""
		Me.DynaPlot1.Plot.Background.Color = System.Drawing.Color.Black
		Me.DynaPlot1.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight
		Me.DynaPlot1.Plot.Border.ColorHighlight = System.Drawing.Color.Blue
		Me.DynaPlot1.Plot.Border.MaxWidth = 4
		Me.DynaPlot1.Plot.Border.SizingFactor = 40
		Me.DynaPlot1.Plot.Border.Type = DynaPlot.BorderType.Plain
		Me.DynaPlot1.Plot.Border.TypeHighlight = DynaPlot.BorderType.Plain
		Me.DynaPlot1.Plot.Pens.ActiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 0, 0), DynaPlot.LineStyle.SOLID, 1)
		Me.DynaPlot1.Plot.Pens.InactiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 255), DynaPlot.LineStyle.DOT, 1)
		Me.DynaPlot1.Plot.Pens.XMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.SOLID, 1)
		Me.DynaPlot1.Plot.Pens.XMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.DASH, 1)
		Me.DynaPlot1.Plot.Pens.Y1Major = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 192), DynaPlot.LineStyle.SOLID, 1)
		Me.DynaPlot1.Plot.Pens.Y1Minor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 192), DynaPlot.LineStyle.DASH, 1)
		Me.DynaPlot1.Plot.Pens.YMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.SOLID, 1)
		Me.DynaPlot1.Plot.Pens.YMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.DASH, 1)
		Me.DynaPlot1.Size = New System.Drawing.Size(624, 200)
		Me.DynaPlot1.TabIndex = 27
		Me.DynaPlot1.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 0), DynaPlot.LineStyle.SOLID, 1))
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(649, 335)
		Me.Controls.AddRange(New System.Windows.Forms.Control() { _
			Me.DynaPlot1, _
			Me.BehindGrid, _
			Me.LinestyleCombo, _
			Me.LinestyleFailCombo, _
			Me.HelpButton_Renamed, _
			Me.CommonDialog1, _
			Me.ColorFailButton, _
			Me.BaselineEdit, _
			Me.ColorButton, _
			Me.BandWidthEdit, _
			Me._Check1_4, _
			Me.Command1, _
			Me.Combo2, _
			Me.Combo3, _
			Me._Check1_0, _
			Me._Check1_1, _
			Me._Check1_2, _
			Me._Option1_0, _
			Me._Option1_1, _
			Me._Option1_2, _
			Me._Check1_3, _
			Me.Frame1, _
			Me.Frame2, _
			Me.Label3, _
			Me.Label4, _
			Me.Label1, _
			Me.Label2})
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Form1"
		Me.Text = "Styles"
		CType(Me.CommonDialog1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub

End Class
