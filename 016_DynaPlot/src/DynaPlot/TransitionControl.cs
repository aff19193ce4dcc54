namespace DynaPlot
{
	/// <summary>
	/// This type is used as an instance variable in a segment of a tolerance curve.
	/// </summary>
	public enum TransitionControl
	{
		/// <summary>
		/// Within this segment, the value of upper or lower bound remains constant.
		/// </summary>
		LastPoint,
		/// <summary>
		/// The value of upper or lower bound explicitly defined in this segment.
		/// </summary>
		ExplicitPoint,
		/// <summary>
		/// The value of upper or lower bound within this segment is the halfway of the 
		/// bounds defined by this and the next (or previous) segment.
		/// </summary>
		HalfwayPoint
	}
}
