namespace DynaPlot
{
	/// <summary>
	/// This type defines the edges of the DynaPlot's curve rectangle.
	/// </summary>
	public enum Edge
	{
		Left,
		Right,
		Bottom,
		Top
	}
}
