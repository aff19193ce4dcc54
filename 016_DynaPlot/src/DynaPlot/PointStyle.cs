namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible marker types for a conventional curve plotted in DynaPlot.
	/// </summary>
	public enum PointStyle
		{
		None,
		Dot,
		Bullet,
		Circle,
		Box,
		Square,
		Triangle,
		InvertedTriangle,
		Diamond,
		Cross,
		Star,
		VerticalLine,
		HorizontalLine,
		Bitmap
		}
}
