#Region "Imports statements"

Imports DynaPlot

#End Region


''' <summary>
''' Base Form of the demo.
''' </summary>
Partial Friend Class Form1
    Inherits System.Windows.Forms.Form


#Region "Constant declarations"

    ''' <summary>
    ''' Name of the Html Help File
    ''' </summary>
    Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"

    ''' <summary>
    ''' Topic ID of the web page displayed in Html Help File
    ''' </summary>
    Const HTMLTopicID As Integer = 217

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub


#Region "Form event handlers"

    ''' <summary>
    ''' Main form loading.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim LL1X, LL1Y, UR1X, UR1Y As Double

        ' Define bitmap position and size
        LL1X = 0.0
        ' The bitmap corners are in axis units. Lower-left (0, 0) and upper-right (0.32, 0.32)
        ' make the image span 0.32 m on each axis.
        LL1Y = 0.0
        UR1X = 0.32
        UR1Y = 0.32

        ' Axial units both in meters
        DynaPlot1.Chart.TextDescriptor(TextDescriptorId.XUnit).Text = "m"
        DynaPlot1.Chart.TextDescriptor(TextDescriptorId.YUnit).Text = "m"

        DynaPlot1.Plot.Pens.InactiveCursor.Color = System.Drawing.Color.White

        ' without axes there is no scaling and ratio will be ignored.
        DynaPlot1.Axes.XAxis.ScaleType = ScaleType.Lin

        ' Turn off grid, not optimized for this kind of data
        DynaPlot1.Axes.XAxis.GridType = GridType.None
        DynaPlot1.Axes.YAxis.GridType = GridType.None
        ' The Y axis starts at the bitmap's lower edge, LL1Y.
        DynaPlot1.Axes.YAxis.From = 0.0

        ' Setting the check state raises Check1_CheckStateChanged, so bitmap mode is switched on
        ' before the bitmap is added.
        Check1.CheckState = 1

        ' and add a bitmap to the DataBitmaps list
        DynaPlot1.DataBitmaps.Add("Schwabing", "..\..\..\schwabing.png", LL1X, LL1Y, UR1X, UR1Y)

        '******************************************************************************************
        ' This is just a work-around for an erroneous painting bug. Bitmaps are not repainted with
        ' the first refresh after the bitmap was added to the DynaPlot control 
        ' but with the second refresh... weird. Shrinking the form by one pixel forces a repaint.
        '******************************************************************************************
        SetBounds(Left, Top, Width, Height - 1)

    End Sub

    ''' <summary>
    ''' Checkbox Checkchanged handler, enables/disables Bitmapmode globally for all axes at once.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        Me.DynaPlot1.Axes.BitmapMode.State = Me.Check1.CheckState
    End Sub


    ''' <summary>
    ''' Activate general Helpbutton event handler.
    ''' </summary>
    Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click

        ' General Helpbutton event handler

        Help.ShowHelp(Me, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID)

    End Sub

    ''' <summary>
    '''Handles all the control placement and sizing on form resize.
    ''' </summary>
    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' The strip below the plot is 1.25 button heights. With a 25 pixel button, the plot gets
        ' the client height minus 31.25.
        Me.DynaPlot1.SetBounds _
                (0, 0, Me.ClientRectangle.Width, Me.ClientRectangle.Height - 1.25 * HelpButton_Renamed.Height)

        HelpButton_Renamed.Left = 0
        ' The button starts 0.125 button heights below the plot, which leaves the same 0.125 gap
        ' under it at the bottom of the strip.
        HelpButton_Renamed.Top = DynaPlot1.Height() + 0.125 * HelpButton_Renamed.Height

        Check1.Top = HelpButton_Renamed.Top
        Check1.Left = 1.5 * HelpButton_Renamed.Width

    End Sub

    ''' <summary>
    ''' Called whenever a properly oriented cursor is moved over the plot. Occurs only once per 
    ''' cursor.
    ''' </summary>
    ''' <param name="sender">The object which triggered the event.</param>
    ''' <param name="e">An instance of the NeedCursorDeltaTextEventArgs class. Contains the values
    ''' received for various parameters. Also contains CursorText as an output parameter.
    ''' </param>
    Private Sub DynaPlot1_NeedCursorDeltaText(ByVal sender As Object, _
                ByVal e As NeedCursorDeltaTextEventArgs) Handles DynaPlot1.NeedCursorDeltaText
        ' Straight-line distance between the two cursor points in axis units (metres), e.g. (0, 0)
        ' to (0.3, 0.4) gives 0.5.
        Dim Distance As Double = Math.Sqrt((e.X1 - e.X0) * (e.X1 - e.X0) + (e.Y1 - e.Y0) * (e.Y1 - e.Y0))

        e.CursorText = "Distance =" & CStr(Distance) & " m"

    End Sub


    Private Sub DynaPlot1_ExecutedUserAction(ByVal sender As Object, _
                ByVal e As ExecutedUserActionEventArgs) Handles DynaPlot1.ExecutedUserAction
        Dim DragEnable As Boolean = True

        ' This keeps the checkbox in step when bitmap mode is toggled inside the chart. Writing
        ' CheckState raises Check1_CheckStateChanged, which writes the same state back to the
        ' chart.
        If e.Action = ActionType.ToggleBitmapMode Then
            If DynaPlot1.Axes.BitmapMode.State = DragEnable Then
                Check1.CheckState = 1
            Else
                Check1.CheckState = 0
            End If
        End If
    End Sub

#End Region

  
End Class
