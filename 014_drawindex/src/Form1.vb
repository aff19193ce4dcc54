' Builds a chart of four overlapping filled squares and lets the user change the order in which
' they are painted, so the square painted last covers the shared centre. Load creates the curves
' and one corner marker per curve in matching order, and PrintDrawindices relies on that pairing
' to label each marker with its curve's draw index. The buttons rotate the whole order, the combos
' give one curve a chosen index, and each path ends by refreshing the labels.
Option Explicit On
Imports DynaPlot
Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set from construction until Form1_Load ends; the combo handlers return early while it is
    ''' True, so selections made during setup leave the draw order alone.
    ''' </summary>
    Dim m_bIsInitialising As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        m_bIsInitialising = True
        InitializeComponent()
    End Sub

    Private Const HTMLHelpFile As String = "..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm"
    Private Const HTMLTopicID As String = "206"

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Five vertices trace a 4-by-4 square from (4,0) back to (4,0), closing the outline; all
        ' four curves share these arrays and differ only by offset.
        Dim XVec(4) As Double
        Dim YVec(4) As Double
        XVec(0) = 4
        XVec(1) = 4
        XVec(2) = 0
        XVec(3) = 0
        XVec(4) = 4
        YVec(0) = 0
        YVec(1) = 4
        YVec(2) = 4
        YVec(3) = 0
        YVec(4) = 0
        Dim oCurve1, oCurve2, oCurve3, oCurve4 As DynaPlot.Curve
        Dim myMarker As DynaPlot.Marker

        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.Title).Visible = False
        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.X).Visible = False
        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.Y).Visible = False
        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.XNumbers).Visible = False
        DynaPlot1.Chart.TextDescriptor(DynaPlot.TextDescriptorId.YNumbers).Visible = False

        DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.None
        DynaPlot1.Axes.YAxis.GridType = DynaPlot.GridType.None

        DynaPlot1.Axes.XAxis.From = -5
        DynaPlot1.Axes.XAxis.To = 5
        DynaPlot1.Axes.YAxis.From = -5
        DynaPlot1.Axes.YAxis.To = 5

        ' Green, offset by (-1,-1), covers -1 to 3 on both axes, and its marker sits at its outer
        ' corner (3,3). The four squares overlap between -1 and 1, and each curve's marker is
        ' added right after it.
        oCurve1 = DynaPlot1.DataCurves.Add("Green", XVec, YVec).Curve
        oCurve1.PenStyle.Color = System.Drawing.Color.Green
        oCurve1.OffsetX = -1
        oCurve1.OffsetY = -1
        oCurve1.Style = DynaPlot.CurveStyles.Filled
        myMarker = DynaPlot1.Markers.Add(3, 3, System.Drawing.Color.Black, DynaPlot.MarkerType.Dot)
        ' Label text is pushed away from the centre, here up and right, so it stays clear of the
        ' overlap.
        myMarker.TextPosition = DynaPlot.MarkerPositions.Right Or DynaPlot.MarkerPositions.Above
        myMarker.TextDescriptor.BackgroundTransparent = True

        oCurve2 = DynaPlot1.DataCurves.Add("Blue", XVec, YVec).Curve
        oCurve2.PenStyle.Color = System.Drawing.Color.Blue
        oCurve2.OffsetX = -1
        oCurve2.OffsetY = -3
        oCurve2.Style = DynaPlot.CurveStyles.Filled
        myMarker = DynaPlot1.Markers.Add(3, -3, System.Drawing.Color.Black, DynaPlot.MarkerType.Dot)
        myMarker.TextPosition = DynaPlot.MarkerPositions.Right Or DynaPlot.MarkerPositions.Below
        myMarker.TextDescriptor.BackgroundTransparent = True

        oCurve3 = DynaPlot1.DataCurves.Add("Yellow", XVec, YVec).Curve
        oCurve3.PenStyle.Color = System.Drawing.Color.Yellow
        oCurve3.OffsetX = -3
        oCurve3.OffsetY = -3
        oCurve3.Style = DynaPlot.CurveStyles.Filled
        myMarker = DynaPlot1.Markers.Add(-3, -3, System.Drawing.Color.Black, DynaPlot.MarkerType.Dot)
        myMarker.TextPosition = DynaPlot.MarkerPositions.Left Or DynaPlot.MarkerPositions.Below
        myMarker.TextDescriptor.BackgroundTransparent = True

        oCurve4 = DynaPlot1.DataCurves.Add("Aqua", XVec, YVec).Curve
        oCurve4.PenStyle.Color = System.Drawing.Color.Aqua
        oCurve4.OffsetX = -3
        oCurve4.OffsetY = -1
        oCurve4.Style = DynaPlot.CurveStyles.Filled
        myMarker = DynaPlot1.Markers.Add(-3, 3, System.Drawing.Color.Black, DynaPlot.MarkerType.Dot)
        myMarker.TextPosition = DynaPlot.MarkerPositions.Left Or DynaPlot.MarkerPositions.Above
        myMarker.TextDescriptor.BackgroundTransparent = True
        CurveCombo.SelectedIndex = 0
        PrintDrawindices()
        DynaPlot1.Legend.Show.State = True
        m_bIsInitialising = False
    End Sub

    ''' <summary>
    ''' Puts each curve's DrawIndex into the name of the marker at the same position. This needs at
    ''' least as many markers as curves, added in the same order.
    ''' </summary>
    Private Sub PrintDrawindices()
        Dim i As Short

        For i = 0 To DynaPlot1.DataCurves.Count - 1
            DynaPlot1.Markers(i).Name = DynaPlot1.DataCurves(i).Curve.DrawIndex
        Next i
    End Sub

    Private Sub BackButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BackButton.Click
        ' Shifts every curve's draw index at once; True and False rotate in opposite directions.
        ' The combo items are taken as 1-based indices, so draw index 2 selects item 1. If the
        ' item changes, DrawIndexCombo_SelectedIndexChanged runs and re-submits that same index
        ' through SetDrawOrder.
        DynaPlot1.DataCurves.RotateDrawOrder(False)
        DrawIndexCombo.SelectedIndex = DynaPlot1.DataCurves(CurveCombo.SelectedIndex).Curve.DrawIndex - 1
        PrintDrawindices()
    End Sub

    Private Sub FwdButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FwdButton.Click
        DynaPlot1.DataCurves.RotateDrawOrder(True)
        DrawIndexCombo.SelectedIndex = DynaPlot1.DataCurves(CurveCombo.SelectedIndex).Curve.DrawIndex - 1
        PrintDrawindices()
    End Sub

    Private Sub CurveCombo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CurveCombo.SelectedIndexChanged
        If (m_bIsInitialising) Then
            Exit Sub
        End If
        ' The number becomes the combo text by implicit conversion.
        DrawIndexCombo.Text = DynaPlot1.DataCurves(CurveCombo.SelectedIndex).Curve.DrawIndex
    End Sub

    Private Sub DrawIndexCombo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DrawIndexCombo.SelectedIndexChanged
        If (m_bIsInitialising) Then
            Exit Sub
        End If
        ' Val returns 0 when the text has no leading number. The curve's position in CurveCombo is
        ' used as its index in DataCurves, so the combo items must follow the order the curves
        ' were added.
        DynaPlot1.DataCurves.SetDrawOrder(CurveCombo.SelectedIndex, Val(DrawIndexCombo.Text))
        PrintDrawindices()
    End Sub
    Private Sub HelpButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpButton_Renamed.Click
        System.Windows.Forms.Help.ShowHelp(Me, HTMLHelpFile, Windows.Forms.HelpNavigator.TopicId, HTMLTopicID)
    End Sub
End Class
