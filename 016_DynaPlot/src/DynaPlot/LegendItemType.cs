namespace DynaPlot
{
	/// <summary>
	/// This type abbreviates if and what kind of item is displayed in legend box at a given position.
	/// </summary>
	public enum LegendItemType
	{
		/// <summary>
		/// Legend position contains no valid data.
		/// </summary>
		None,
		/// <summary>
		/// Legend position contains some conventional curve.
		/// </summary>
		DataCurve,
		/// <summary>
		/// Legend position contains some bitmap curve.
		/// </summary>
		DataBitmap,
		/// <summary>
		/// Legend position contains some tolerance curve.
		/// </summary>
		ToleranceCurve
	}
}
