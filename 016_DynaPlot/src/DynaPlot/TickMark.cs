namespace DynaPlot
{
	/// <summary>
	/// This type defines the length of the tickmarks.
	/// </summary>
	public enum TickMark
	{
		None,
		Short,
		Medium,
		Long
	}
}
