namespace DynaPlot
{
	/// <summary>
	/// This type defines the order in which values are sorted.
	/// </summary>
	public enum SortingOrder
	{
		Ascending,
		Descending
	}
}
