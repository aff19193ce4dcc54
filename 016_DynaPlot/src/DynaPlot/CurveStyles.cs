namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible styles in which a curve can be drawn. 
	/// </summary>
	[System.Flags()]
	public enum CurveStyles
	{
		/// <summary>
		/// The default one by simple connecting the curve's points with a pen. 
		/// </summary>
		Default = 0x00,
		/// <summary>
		/// The curve is drawn as a band connecting the curve's points with the baseline, which
		/// thus closes the band. No baseline can be drawn in this mode, however tolerance boundaries
		/// are working as desired.
		/// </summary>
		Band = 0x01,
		/// <summary>
		/// The curve is drawn as a band connecting the curve's points with the baseline, and then
		/// filled with a pattern of light gray. No baseline can be drawn in this mode, however tolerance
		/// boundaries are working as desired.
		/// </summary>
		FilledBand = 0x02,
		/// <summary>
		/// The curve is drawn using only the given points, no connecting lines are drawn.
		/// </summary>
		Edge = 0x04,
		/// <summary>
		/// The curve is drawn in bands, connected with the baseline at the bottom of the curve rectangle.
		/// </summary> 
		BandFromBottom = 0x08,
		/// <summary>
		/// The curve is drawn in bands, connected with the baseline at the top of the curve rectangle.
		/// </summary> 
		BandFromTop = 0x10,
		/// <summary>
		/// The baseline will not be drawn when a band or a filled band style is used.
		/// </summary>  
		BandsSeparated = 0x20,
		/// <summary>
		/// Style flag, is set automatically when a bar graphics is to be plotted.
		/// </summary>   
		BandWidth = 0x40,
		Filled = 0x80
	}
}
