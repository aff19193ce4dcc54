Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.HelpButton_Renamed = New System.Windows.Forms.Button
        Me.DynaPlot1 = New DynaPlot.DynaPlot
        Me.SuspendLayout()
        '
        'HelpButton_Renamed
        '
        Me.HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton_Renamed.Location = New System.Drawing.Point(8, 328)
        Me.HelpButton_Renamed.Name = "HelpButton_Renamed"
        Me.HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton_Renamed.Size = New System.Drawing.Size(65, 25)
        Me.HelpButton_Renamed.TabIndex = 0
        Me.HelpButton_Renamed.Text = "Help"
        '
        'DynaPlot1
        '
        Me.DynaPlot1.Axes.XAxis.StringFrom = "-1,1"
        Me.DynaPlot1.Axes.XAxis.TimeFormat = "d" & Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Axes.Y1Axis.StringFrom = "-21"
        Me.DynaPlot1.Axes.Y1Axis.StringTo = "220"
        Me.DynaPlot1.Axes.Y1Axis.TimeFormat = "d" & Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Axes.Y1Axis.Visible = False
        Me.DynaPlot1.Axes.YAxis.StringFrom = "-1,1"
        Me.DynaPlot1.Axes.YAxis.TimeFormat = "d" & Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Chart.Background.Bitmap = ""
        Me.DynaPlot1.Chart.Background.Color = System.Drawing.SystemColors.Control
        Me.DynaPlot1.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot1.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
        Me.DynaPlot1.Chart.Border.MaxWidth = 4
        Me.DynaPlot1.Chart.Border.SizingFactor = 30
        Me.DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.Raised
        Me.DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.Raised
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
        Me.DynaPlot1.Location = New System.Drawing.Point(0, 16)
        Me.DynaPlot1.Logo = ""
        Me.DynaPlot1.Name = "DynaPlot1"
        Me.DynaPlot1.Plot.Background.Bitmap = ""
        Me.DynaPlot1.Plot.Background.Color = System.Drawing.Color.Black
        Me.DynaPlot1.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot1.Plot.Border.ColorHighlight = System.Drawing.Color.Blue
        Me.DynaPlot1.Plot.Border.MaxWidth = 4
        Me.DynaPlot1.Plot.Border.SizingFactor = 40
        Me.DynaPlot1.Plot.Border.Type = DynaPlot.BorderType.Sunken
        Me.DynaPlot1.Plot.Border.TypeHighlight = DynaPlot.BorderType.Sunken
        Me.DynaPlot1.Plot.Pens.ActiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.InactiveCursor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), DynaPlot.LineStyle.Dash, 1)
        Me.DynaPlot1.Plot.Pens.XMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.XMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot1.Plot.Pens.Y1Major = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.Y1Minor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot1.Plot.Pens.YMajor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1)
        Me.DynaPlot1.Plot.Pens.YMinor = New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Dot, 1)
        Me.DynaPlot1.Size = New System.Drawing.Size(472, 288)
        Me.DynaPlot1.TabIndex = 1
        Me.DynaPlot1.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(495, 372)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DynaPlot1, Me.HelpButton_Renamed})
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "Form1"
        Me.Text = "Tolerance2"
        Me.ResumeLayout(False)

    End Sub

End Class
