namespace DynaPlot
{
	/// <summary>
	/// This type defines the kind of grid lines, and it can be used as flags in order to assemble
	/// combinations of those lines. For example, GridLine.Major|GridLine.Minor.
	/// </summary>
	public enum GridLine
	{
		None,
		Minor,
		Major
	}
}
