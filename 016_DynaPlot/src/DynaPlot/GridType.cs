namespace DynaPlot
{
	/// <summary>
	/// This type defines one of the two different ways to provide lines within the curve rectangle.
	/// </summary>
	public enum GridType
	{
		None,
		Normal,
		Axes
	}
}
