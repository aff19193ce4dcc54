using System.Drawing;
using DataSeries;

namespace DynaPlot;

/// <summary>
/// Represents a Legend.
/// </summary>
/// <remarks>
/// This class represents the container that holds individual legend items.<br/><br/>
/// To access a Legend property you would use the <see cref="IntPlot.Legend"/> property of your
/// <see cref="IntPlot"/> instance.
/// </remarks>
/// <example>
/// To make the legend invisible in your plot, set the Legend.Show.Checked to false in the property grid when in design
/// mode, or from your project:
///
/// <code>
/// // Toggle the visibity of the legend by unchecking it.
/// MyPlot.Legend.Show.Checked = false;
/// </code>
/// </example>
public class Legend
{
internal Legend(HitTestCollection legendLabelCollection, ToggleSwitch showTS)
{
collection = legendLabelCollection;
showLegend = showTS;
}

private HitTestCollection collection;

/// <summary>
/// Returns or sets whether the user can select legend items, thereby deselecting any previously selected items, using the mouse.  By default this property is true.
/// </summary>
public bool EnableSelection
{
get
{
return enableSelection;
}
set
{
enableSelection = value;
}
}

private bool enableSelection = true;

/// <summary>
/// Return the show toggleswitch property.
/// </summary>
public ToggleSwitch Show
{
get
{
return showLegend;
}
}

private ToggleSwitch showLegend = null;

/// <summary>
/// Performs a hit test on the legend data, down to the resolution of an individual legend item.
/// </summary>
public LegendItemType HitTest(int x, int y, out int LegendIndex)
{
LegendItemType rv = LegendItemType.None;

LegendIndex = -1;

int n;

if((n = collection.IndexOfHit(new Point(x, y))) < 0)
return rv;

rv = collection[n].ItemType;
LegendIndex = collection[n].GetIndex();

return rv;
}
}
