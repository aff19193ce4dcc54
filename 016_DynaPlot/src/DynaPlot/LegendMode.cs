namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible modes of operation of the Legend box provided by DynaPlot
	/// along the edge(s) of the curve rectangle.
	/// </summary>
	public enum LegendMode
	{
		/// <summary>
		/// Legend items can not be selected by the user.
		/// </summary>
		NoDisplay,
		/// <summary>
		/// Legend items can be selected by the user. In DynaPlot Oscar edition this is the only 
		/// reasonable mode of operation
		/// </summary>
		Selectable,
		/// <summary>
		/// No selecting can be performed, the legend box is only a display of the curves plotted in
		/// the DynaPlot window. Not available in Oscar edition.
		/// </summary>
		Display
	}
}
