namespace DynaPlot
{
	/// <summary>
	/// This type defines the stock style to be used by the StockChart objects contained in Dynaplot.
	/// </summary>
	public enum StockStyle	
	{
		Scope,
		Paper
	}
}
