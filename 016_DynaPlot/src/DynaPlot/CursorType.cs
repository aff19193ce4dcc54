namespace DynaPlot
{
	/// <summary>
	/// This type defines how the cursor symbol looks like. 
	/// </summary>
	public enum CursorType	
	{
		None,
		HairCross,
		Cross,
		VerticalLine,
		HorizontalLine,
		Circle,
		Box,
		Diamond
	}
}
