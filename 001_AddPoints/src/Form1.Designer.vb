Partial Class Form1
#Region "Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents DynaPlot1 As DynaPlot.DynaPlot

    Friend WithEvents HelpButton As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Me.HelpButton = New System.Windows.Forms.Button
        Me.DynaPlot1 = New DynaPlot.DynaPlot
        Me.SuspendLayout()
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point(16, 240)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(64, 32)
        Me.HelpButton.TabIndex = 1
        Me.HelpButton.Text = "Help"
        '
        'DynaPlot1
        '
        Me.DynaPlot1.Axes.XAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Axes.Y1Axis.StringFrom = "-21"
        Me.DynaPlot1.Axes.Y1Axis.StringTo = "220"
        Me.DynaPlot1.Axes.Y1Axis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Axes.Y1Axis.Visible = False
        Me.DynaPlot1.Axes.YAxis.TimeFormat = "d" & Global.Microsoft.VisualBasic.ChrW(10) & "T"
        Me.DynaPlot1.Chart.Background.Bitmap = ""
        Me.DynaPlot1.Chart.Background.Color = System.Drawing.SystemColors.Control
        Me.DynaPlot1.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight
        Me.DynaPlot1.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption
        Me.DynaPlot1.Chart.Border.MaxWidth = 4
        Me.DynaPlot1.Chart.Border.SizingFactor = 30
        Me.DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.EtchedIn
        Me.DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.EtchedIn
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
        Me.DynaPlot1.Location = New System.Drawing.Point(16, 52)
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
        Me.DynaPlot1.Size = New System.Drawing.Size(496, 211)
        Me.DynaPlot1.TabIndex = 2
        Me.DynaPlot1.ToleranceCurves.PenStyles.Add(New DynaPlot.PenStyle(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), DynaPlot.LineStyle.Solid, 1))
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(536, 301)
        Me.Controls.Add(Me.DynaPlot1)
        Me.Controls.Add(Me.HelpButton)
        Me.Name = "Form1"
        Me.Text = "AddPoints"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
