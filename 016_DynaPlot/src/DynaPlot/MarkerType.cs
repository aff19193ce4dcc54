namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible marked types for a bitmap image plotted in DynaPlot.
	/// </summary>
	public enum MarkerType
	{
		None,
		HairCross,
		Cross,
		VerticalLine,
		HorizontalLine,
		Circle,
		Bullet,
		Dot,
		Box,
		Square,
		Diamond,
		Bitmap,
		Vector
	}
}
