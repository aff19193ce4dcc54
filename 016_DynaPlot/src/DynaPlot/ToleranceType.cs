namespace DynaPlot
{
	/// <summary>
	/// This type defines the allowed types of tolerance regions.
	/// </summary>
	
	public enum ToleranceType
	{
		None,
		Upper,
		Lower,
		Outer,
		Inner	
	}
}
