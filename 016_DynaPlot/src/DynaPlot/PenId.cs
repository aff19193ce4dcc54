namespace DynaPlot
{
	/// <summary>
	/// This type is the ID of a pen in the instance PenArray of DynaPlot.
	/// </summary>
	public enum PenId
	{
		XMinor,
		XMajor,
		YMinor,
		YMajor,
		Y1Minor,
		Y1Major,
		ActiveCursor,
		InactiveCursor
	}
}
