using System;

namespace DynaPlot
{
	/// <summary>
	/// Provides access to the event arguments fired by a Component when its scale
	/// changes size.
	/// </summary>
	public class ScaleChangedEventArgs : EventArgs
	{
		internal ScaleChangedEventArgs()
		{
		}
	}
}
