namespace DynaPlot
{
	/// <summary>
	/// This type defines the method by which curves are drawn between their points.
	/// </summary>
	public enum InterpolationMethod
	{
		None,
		Line,
		Step
	}
}
