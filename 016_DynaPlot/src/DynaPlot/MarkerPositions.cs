namespace DynaPlot
{
	/// <summary>
	/// This type defines where the user can place new curve points specifically in bitmap mode.
	/// </summary>
	[System.Flags()]
	public enum MarkerPositions
	{
		/// <summary>
		/// Only the clicked point is given to the user.  
		/// </summary>
		Center = 0x00,
		/// <summary>
		/// In addition to the center position, the position of a point which is given distance
		/// for width. The distance is returned via event argument YDistable of event UserInput.
		/// </summary>
		Right = 0x01,
		/// <summary>
		/// In addition to the center position, the position of a point which is given distance
		/// for height. The distance is returned via event argument YDistable of event UserInput.
		///  **** CURRENTLY NOT SUPPORTED
		/// </summary>
		Above = 0x02,
		/// <summary>
		/// In addition to the center position, the position of a point which is given distance
		/// for width. The distance is returned via event argument YDistable of event UserInput.
		///  **** CURRENTLY NOT SUPPORTED
		/// </summary>
		Left = 0x04,
		/// <summary>
		/// In addition to the center position, the position of a point which is given distance
		/// for height. The distance is returned via event argument YDistable of event UserInput.
		///  **** CURRENTLY NOT SUPPORTED
		/// </summary>
		Below = 0x08,	
		/// <summary>
		/// This value defines whether the entire marker mesh contains another point apart from the
		/// center of the marker.
		///  **** CURRENTLY NOT SUPPORTED
		/// </summary>
		Corner = 0x10
	}
}
