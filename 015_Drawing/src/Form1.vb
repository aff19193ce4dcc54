Option Strict Off
Option Explicit On
Friend Class Form1
	Inherits System.Windows.Forms.Form

    Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Private Const HTMLTopicID As String = "226"


    'This subroutine initializes the form.
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'Hide the number labels of both axes.
        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.YNumbers).Visible = False
        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.XNumbers).Visible = False

        'Allow sufficient margin width at the top for the text box.
        DynaPlot1.Chart.MarginWidth(DynaPlot.Edge.Top) = 50

        ' Shrinking the height by one pixel raises Resize, so Form1_Resize lays out the chart and
        ' the button before the form is first shown.
        Me.SetBounds(Me.Left, Me.Top, Me.Width, Me.Height - 1)

    End Sub

    ''' <summary>
    ''' Axis values are mapped through PixelCoordinate, so the line follows the current axis
    ''' scaling.
    ''' </summary>
    Private Sub DynaPlot1_DrawEvent(ByVal sender As Object, ByVal e As DynaPlot.DrawEventArgs) Handles DynaPlot1.DrawEvent

        'In this custom drawing event example, we draw a magenta line from
        '(5, 0) to (10, 20) and we put a text box at the top of the plot with
        '"Hello World!" written in Arial black letters, 15 pixels high.

        'Declare objects for drawing.
        Dim DrawingPen As New System.Drawing.Pen(System.Drawing.Color.Magenta, 1)
        Dim DrawingFont As System.Drawing.Font
        Dim DrawingBrush As System.Drawing.SolidBrush
        Dim DrawingRegion As System.Drawing.RectangleF
        Dim DrawingGraphics As System.Drawing.Graphics

        DrawingGraphics = e.Graphics

        'Draw a line from (5,0) to (10,20).
        DrawingGraphics.DrawLine(DrawingPen, _
            DynaPlot1.Axes.XAxis.PixelCoordinate(5), _
            DynaPlot1.Axes.YAxis.PixelCoordinate(0), _
            DynaPlot1.Axes.XAxis.PixelCoordinate(10), _
            DynaPlot1.Axes.YAxis.PixelCoordinate(20))

        DrawingRegion.X = DynaPlot1.Chart.InnerBoundary(DynaPlot.Edge.Left)
        ' The box spans from the outer to the inner top boundary, which is the 50-pixel top margin
        ' set in Form1_Load.
        DrawingRegion.Y = DynaPlot1.Chart.OuterBoundary(DynaPlot.Edge.Top)
        DrawingRegion.Width = DynaPlot1.Chart.InnerBoundary(DynaPlot.Edge.Right) - _
            DrawingRegion.X
        DrawingRegion.Height = DynaPlot1.Chart.InnerBoundary(DynaPlot.Edge.Top) - _
            DrawingRegion.Y
        ' Pixel units keep the 15-pixel text height inside the 50-pixel margin.
        DrawingFont = New System.Drawing.Font("Arial", 15, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel)
        DrawingBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        DrawingGraphics.DrawRectangle(DrawingPen, _
            DrawingRegion.X, _
            DrawingRegion.Y, _
            DrawingRegion.Width, _
            DrawingRegion.Height)

        ' The one-pixel offset keeps the text off the frame line.
        DrawingGraphics.DrawString("Hello World!", DrawingFont, DrawingBrush, DrawingRegion.X + 1, DrawingRegion.Y + 1)
        DrawingBrush.Dispose()
        DrawingFont.Dispose()
        DrawingPen.Dispose()

    End Sub

    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        'If the size of the form changes, this code makes place
        'for the button.
        DynaPlot1.SetBounds(0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height - HlpButton.Height)
        HlpButton.Left = 0
        ' The chart height already leaves room for the button, so placing it right below the chart
        ' puts it at the bottom.
        HlpButton.Top = DynaPlot1.Height

    End Sub

    Private Sub HlpButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HlpButton.Click

        'Open the help file at the topic of this example.
        System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, System.Windows.Forms.HelpNavigator.TopicId, HTMLTopicID)

    End Sub

End Class
