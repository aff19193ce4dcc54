namespace DynaPlot
{
	/// <summary>
	/// This type defines the kinds of borders which can be defined by the AppearanceBorder class
	/// in order to be placed around the form rectangle.
	/// </summary>
	public enum BorderType
	{
		/// <summary>
		/// No border at all.
		/// </summary>
		None,
		/// <summary>
		/// Highlighted borderline seemingly top right.
		/// </summary>
		Raised,
		/// <summary>
		/// Shaded borderline seemingly top right.
		/// </summary>
		Sunken,
		/// <summary>
		/// Simple black borderline around curve rectangle.
		/// </summary>
		Plain,
		/// <summary>
		/// Borderline, shaded bottom right, highlighted top left.
		/// </summary>
		EtchedOut,
		/// <summary>
		/// Borderline, shaded top left, highlighted bottom right.
		/// </summary>
		EtchedIn,
		/// <summary>
		/// Kind of symmetric raised border.
		/// </summary>
		FrameOut,
		/// <summary>
		/// Kind of symmetric sunken border.
		/// </summary>
		FrameIn
	}
}
