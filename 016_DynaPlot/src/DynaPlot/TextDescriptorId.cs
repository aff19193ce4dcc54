namespace DynaPlot
{
	/// <summary>
	/// This type defines the ID  of a TextDescriptor in DynaPlot's TextArray instance.
	/// </summary>
	public enum TextDescriptorId	
	{
		Title,
		X,
		Y,
		Y1,
		XUnit,
		YUnit,
		Y1Unit,
		XNumbers,
		YNumbers,
		Y1Numbers,
		Cursor,
		Legend,
		Marker
	}
}
