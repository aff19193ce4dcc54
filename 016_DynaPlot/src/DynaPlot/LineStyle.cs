namespace DynaPlot
{
	/// <summary>
	/// This type defines the kinds of curves by which they are drawn.
	/// </summary>
	public enum LineStyle
	{							
		Solid ,
		Dash,
		Dot,
		DashDot,
		DashDotDot,	
		Invisible,
		Dot2,
		Dot3,
		Dot4,
		Dot5,
		Dash2,
		Dash3,
		Dash4,
		Dash5,
	}
}
