using System.ComponentModel;
using DataSeries;

namespace DynaPlot
{
/// <summary>
/// Represents an x-axis label.
/// </summary>
/// <remarks>A Label object represents an x-axis property on a tick-mark of the axis.  Use any of the <see cref="IntPlot.StringLabel"/> or <see cref="IntPlot.TimeLabel"/> properties to get to a collection of these objects.</remarks>
[TypeConverter(typeof(LabelConverter))]
public class Label {

/// <summary>
/// Return the scaled value of the label.
/// </summary>
public double Position
{
get
{
return position;
}
set
{
position = value;
}
}

/// <summary>
/// Return or set the label string.
/// </summary>
public string Text
{
get
{
return text;
}
set
{
text = value;
}
}

/// <summary>
/// Return or set the TickMark of the label.
/// </summary>
public TickMark TickMark
{
get
{
return tickmarks;
}
set
{
tickmarks = value;
}
}

/// <summary>
/// Return or set the center aligned attribute.
/// </summary>
/// <remarks>When this attribute is set, the center of the text string is aligned with the gridline to which this label belongs.</remarks>
public bool CenterAligned
{
get
{
return center;
}
set
{
center = value;
}
}

/// <summary>
/// Return or set the GridLine of the label.
/// </summary>
public GridLine Gridline
{
get
{
return gridline;
}
set
{
gridline = value;
}
}

/// <summary>
/// Return the index of the Label object.
/// </summary>
/// <remarks>Direct changes to this property have no effect.</remarks>
public int Index
{
get
{
return index;
}
set
{
index = value;
}
}

/// <summary>
/// Return or set the priority for this label.
/// </summary>
public bool Priority
{
get
{
return highPriority;
}
set
{
highPriority = value;
}
}

internal Label(string label, double position, GridLine gridline, TickMark tickmarks, bool highPriority) {
this.position = position;
text = label;
this.tickmarks = tickmarks;
this.gridline = gridline;
this.highPriority = highPriority;
center = true;
}

private double position;
private string text = "";
private TickMark tickmarks;
private bool center = false;
private GridLine gridline = GridLine.None;
private bool highPriority = false;
private int index = 0;

/// <summary>
/// Set on the labels that the chart generates for the Auto, DateTime and Engineering annotations.
/// </summary>
internal bool Generated;
}
}
