namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible scale types.
	/// </summary>
	public enum ScaleType
	{
		Lin,
		Log
	};
}
