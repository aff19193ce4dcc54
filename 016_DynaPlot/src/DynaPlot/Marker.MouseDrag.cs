using System.Windows.Forms;

namespace DynaPlot;

public partial class Marker {
/// <summary>
/// After each paint: the mouse-move hook of the marker last under the mouse is taken off; the
/// control's HighlightMarkerAt puts it on the marker under the mouse again.
/// </summary>
internal void Reset() {
if(mouseMoveHandlerPushed && mouseMoveControl != null)
Unsubscribe(mouseMoveControl);
}

/// <summary>
/// Puts the marker's mouse-move handler on the control, or takes it off when it is on.
/// </summary>
internal void SetMouseMove(Control c) {
if(mouseMoveControl == null) {
mouseMoveControl = c;
c.MouseMove += OnMouseMove;
}
else {
mouseMoveControl.MouseMove -= OnMouseMove;
mouseMoveControl = null;
}
}

/// <summary>
/// Dragging with the left button moves the marker's tip to the mouse.
/// </summary>
private void OnMouseMove(object sender, MouseEventArgs e) {
DynaPlot plot = sender as DynaPlot;
if(plot == null || e.Button != MouseButtons.Left)
return;
positionX = plot.Axes.XAxis.PhysicalCoordinate(e.X);
positionY = (yAxis == 0 ? plot.Axes.YAxis : plot.Axes.Y1Axis).PhysicalCoordinate(e.Y);
this.sender.Invoke(false);
}

private Control mouseMoveControl;
}
