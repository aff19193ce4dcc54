namespace DynaPlot
{
	/// <summary>
	/// This type contains UI messages which are understood by DynaPlot, when they are sent to it by calling the
	/// method ProcessUIMessage.
	/// </summary>
	public enum UIMessage
	{
		LBUTTONDBLCLK = 1,
		MBUTTONDBLCLK = 2,
		RBUTTONDBLCLK = 3,
		LBUTTONDOWN = 4,
		MBUTTONDOWN = 5,
		RBUTTONDOWN = 6,
		LBUTTONUP = 7,
		MBUTTONUP = 8,
		RBUTTONUP = 9,
		MOUSEMOVE = 10,
		KEYDOWN = 11,
		KEYUP = 12,
		SYSKEYDOWN = 13,
		SYSKEYUP = 14,
		MOUSEWHEEL = 15,
		MOUSEHOVER = 16, 
		MOUSEENTER = 17, 
		MOUSELEAVE = 18
	}
}
