namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible direction of a vector marker.
	/// </summary>
	public enum VectorDirection
	{
		None,
		Out,
		In
	}
	
}
