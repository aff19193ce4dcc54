namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible axes of a DynaPlot.
	/// </summary>
	public enum AxisType
	{
		/// <summary>
		/// Horizontal axis.
		/// </summary>
		X,
		/// <summary>
		/// Left vertical axis.
		/// </summary>
		Y,
		/// <summary>
		/// Right vertical axis.
		/// </summary>
		Y1
	}
}
