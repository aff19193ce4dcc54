using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace DynaPlot;

/// <summary>
/// Represents a marker.
/// </summary>
/// <remarks>Markers are plot objects that can be added by the user or programmatically to indicate areas of interest on the plot.  They can
/// be dragged around and their text label can be edited by the user.</remarks>
/// <example>
/// <code>
/// // Add an x marker to MyPlot
///
/// Marker m = MyPlot.Markers.Add(2f, 3f, Color.Red, MarkerType.X, "Spike");
///
/// // Make the marker's touchable area 5 pixels to the left.
/// m.Vector.Orientation = 180f;
/// m.Vector.Start = 5f;
/// </code>
/// </example>
public partial class Marker {

/// <summary>
/// Initializes a new instance of the Marker class.
/// </summary>
/// <param name="x">The scaled x position of the tip of the marker.</param>
/// <param name="y">The scaled y position of the tip of the marker.</param>
/// <param name="color">The color of the marker.</param>
/// <param name="markerType">The type of marker.</param>
/// <param name="textDescriptor">The textDescriptor object used for the marker's text.</param>
/// <param name="sender">The handler called when the marker has changed.</param>
/// <remarks>Users would normally not need to create a marker this way.  Use the <see cref="IntPlot.Markers"/> collection <see cref="MarkerCollection.Add(double, double, Color, MarkerType, TextDescriptor)"/> method instead.</remarks>
internal Marker(double x, double y, Color color, MarkerType markerType, TextDescriptor textDescriptor, DynaPlot.BoolChangedHandler sender) {
positionX = x;
positionY = y;
type = markerType;
visible = true;
textPosition = MarkerPositions.Right;
active = false;
yAxis = 0;
penStyle = null;
userTextDescriptor = textDescriptor;
this.textDescriptor = new TextDescriptor(textDescriptor);
this.sender = sender;
bitmapFilename = "";
name = "";
bounds = new Rectangle(0, 0, 0, 0);
penStyle = new PenStyle(color, LineStyle.Solid, 1, sender);
this.vector = new Vector(1.0, 1.0, VectorDirection.Out, sender);
}

/// <summary>
/// Return or set the marker drawing type.
/// </summary>
public MarkerType Type
{
get =>
type;

set => type = value;
}

/// <summary>
/// Return the vector object.
/// </summary>
public Vector Vector => vector;

/// <summary>
/// The PenStyle object used to draw the line of the marker.
/// </summary>
public PenStyle PenStyle
{
get =>
penStyle;

set => penStyle = value;
}

/// <summary>
/// Return or set the Name of the marker.
/// </summary>
public string Name
{
get =>
name;

set => name = value;
}

/// <summary>
/// Return or set the bitmap filename for the marker.
/// </summary>
/// <remarks>If the bitmap file specified does not exist, no bitmap is drawn.</remarks>
public string Bitmap
{
get => bitmapFilename;

set
{
bitmapFilename = value;

if(bitmapFilename.Length == 0) {
bitmap = null;
}
else
{
FileInfo fi = new FileInfo(bitmapFilename);
bitmap = fi.Exists ? new Bitmap(bitmapFilename) : null;
}
sender.Invoke(false);
}
}

/// <summary>
/// Return or set the yaxis on which the marker should anchor itself.
/// </summary>
/// <remarks>If the user drags the marker to a different yaxis, the marker will be reassigned the dragged to axis.
/// <br>Valid values for YAxis range from 0 to (<see cref="IntPlot.NoYAxis"/> - 1).</br></remarks>
public int YAxis
{
get => yAxis;

set => yAxis = value;
}

/// <summary>
/// Returns or sets the active attribute of the marker.
/// </summary>
/// <remarks>Active markers are selected and shown surrounded by a band around their outer region.</remarks>
public bool Active
{
get => active;

set => active = value;
}

/// <summary>
/// Return or set the position of the text relative to the marker's anchor point.
/// </summary>
/// <example>
/// To do this from the property grid page, with the marker selected:
/// <code>
/// // Change the marker text pos to the right
/// (1) Open the marker collection and select the marker you want, for modification.
/// (2) Find the <b>TextPosition</b> property.
/// (3) Change the value to the desired choice and close the dropdown list.
/// </code>
/// To do this from your project:
/// <code>
/// // Set the text position of marker "m" to Left
/// m.TextPosition = MarkerPositions.Left;
/// </code>
/// </example>
public MarkerPositions TextPosition
{
get =>
textPosition;

set => textPosition = value;
}

/// <summary>
/// Return or set the minimum size of the marker.
/// </summary>
/// <remarks>
/// To automatically adjust for screen target when using the plot for presentation, set this to about 16,
/// and set SizingFactor  something like 48.
///
/// The size of a marker may be proportional to the x- and y- extents of the scaled axis to which it belongs. You can
/// use this property to set the minimum size of the marker in pixels. This property acts in conjunction with
/// <see cref="MaxSize"/> and <see cref="SizingFactor"/>.
/// </remarks>
/// <example>
/// <code>
/// // Creates an emphasis marker, and set it to follow the x and y-extents.
///
/// Marker m = MyPlot.Markers.Add(2f, 3f, Color.Red, MarkerType.Emphasis);
///
/// m.MinSize = 16;
/// m.MaxSize = 32;
/// m.SizingFactor = 40;
/// </code>
/// </example>
public int MinSize
{
get =>
minSize;

set => minSize = value;
}

/// <summary>
/// Returns or sets the maximum size of the marker.
/// </summary>
/// <remarks>A non-zero value in this property causes the marker size to be proportional to the x- and y- extents of the scaled axis to which it belongs.  You can
/// use this property to set the maximum size of the marker in pixels. This property acts in conjunction with <see cref="MinSize"/> and <see cref="SizingFactor"/>.<br>If this property is 0, size of the marker is not governed by the extent of the x and/or y axis, but must be controlled by changing the size values of the vector.</br></remarks>
public int MaxSize
{
get =>
maxSize;

set => maxSize = value;
}

/// <summary>
/// Return the Size Factor.
/// </summary>
/// <remarks>
/// To automatically adjust for screen target when using the plot for presentation, set <see cref="MinSize"/> to something around 16,
/// and set this to about 48.
/// In a presentation situation it is useful to make the marker proportional to the x- and/or y-extent of the plot.
/// Use this property and the <see cref="MaxSize"/>  and <see cref="MinSize"/> properties to control the sizes of these markers.
/// </remarks>
/// <example>
/// For example, keeping MaxSize constant and setting SizingFactor to
/// something quite small, say 25, will cause the marker
/// to grow to MaxSize very quickly when the x-range of the plot gets small.<br/>
///
/// <code>
/// // Creates an emphasis marker, and set it to follow the x and y-extents.
///
/// Marker m = MyPlot.Markers.Add(2f, 3f, Color.Red, MarkerType.Emphasis);
///
/// m.MinSize = 16;
/// m.MaxSize = 32;
/// m.SizingFactor = 40;
/// </code>
/// </example>
public int SizingFactor
{
get =>
sizingFactor;

set => sizingFactor = value;
}

/// <summary>
/// Return the index of the marker.
/// </summary>
/// <remarks>Modifying this value has no effect.</remarks>
public int Index
{
get =>
index;

set => index = value;
}

/// <summary>
/// Return or set whether the marker is visible.
/// </summary>
public bool Visible
{
get => visible;

set
{
visible = value;
sender.Invoke(false);
}
}

/// <summary>
/// Return or set the scaled x position of the tip of the marker.
/// </summary>
/// <remarks>
/// If you want to move the marker allow auto-scaling, then do it programmatically, from your project code, or from the
/// property grid.
/// </remarks>
public double PositionX
{
get => positionX;

set
{
positionX = value;
sender.Invoke(false);
}
}

/// <summary>
/// Return or set the scaled y position of the tip of the marker.
/// </summary>
/// <remarks>
/// If you want to move the marker allow auto-scaling, then do it programmatically, from your project code, or from the
/// property grid.
/// </remarks>
public double PositionY
{
get => positionY;

set
{
positionY = value;
sender.Invoke(false);
}
}

internal TextDescriptor GetTextDescriptor()
{
if(textDescriptor != null)
return textDescriptor;

return userTextDescriptor;
}

/// <summary>
/// Return a reference to the textDescriptor of the marker.
/// </summary>
public TextDescriptor TextDescriptor => textDescriptor;

internal void UpdateTextValue(int y, double v)
=> textDescriptor?.UpdateFont(y, v);

internal Size GetImageSize()
=> bitmap != null ? bitmap.Size : new Size(0, 0);

internal void DrawImage(Graphics g, int x, int y) {

Marker m = this;
if( m.bitmap != null ) {

Size size = bitmap.Size;

int xTop = x - size.Width/2,
yTop = y - size.Height/2;

g.DrawImage(bitmap, new Point(xTop, yTop));
}
}


internal int ScaleToPixels(int x)
{
int s = (x*sizingFactor)/1000;

if(s > maxSize)
s = maxSize;

if(s < minSize)
s = minSize;

return s;
}

internal void Subscribe(Control c) {
if(mouseMoveHandlerPushed)
return;

SetMouseMove(c);
mouseMoveHandlerPushed = true;
}

internal void ResetSubscription() {
mouseMoveHandlerPushed = false;
}

internal void Unsubscribe(Control c) {
if(!mouseMoveHandlerPushed)
return;

SetMouseMove(c);
mouseMoveHandlerPushed = false;
}


private double positionX, positionY;
private MarkerType type;
private bool visible;
private bool active;
private MarkerPositions textPosition;
private int minSize = 2,
maxSize = 10,
sizingFactor = 33;
private int index = 0;
private string name;
private Bitmap bitmap = null;
private string bitmapFilename;
private PenStyle penStyle;
private TextDescriptor textDescriptor;
private TextDescriptor userTextDescriptor;
private DynaPlot.BoolChangedHandler sender;
private int yAxis;
private Vector vector;
private bool mouseMoveHandlerPushed;
internal Rectangle bounds;
}
