namespace DynaPlot
{
	/// <summary>
	/// This type defines the possible interpretation of annotations (labels) for the numbers given along a given axis.
	/// </summary>
	public enum AnnotationType
	{
		/// <summary>
		/// No labels are drawn along the axis.
		/// </summary>
		None,
		/// <summary>
		/// An automatic algorithm decides upon a suitable scaling.
		/// </summary>
		Auto,
		/// <summary>
		/// The user is completely in charge.
		/// </summary>
		Custom,
		/// <summary>
		/// The numbers represent calender dates/times.
		/// </summary>
		DateTime,
		/// <summary>
		/// Numbers with suitable engineering units down to the 10^-12 level.
		/// </summary>
		Engineering
	}
}
