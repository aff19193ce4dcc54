namespace DynaPlot;

/// <summary>
/// Represents the width of each plot region margin.
/// </summary>
/// <remarks>The MarginWidth can be accessed through the <see cref="IntPlot.MarginWidth"/> property.</remarks>
public class MarginWidth
{
internal MarginWidth() {}

/// <summary>
/// Return or set the width of the marign in <paramref name="edge"/>.
/// </summary>
public int this[Edge edge]
{
get => marginThickness[(int) edge];

set => marginThickness[(int) edge] = value;
}

private int[] marginThickness = new int[4];
}
