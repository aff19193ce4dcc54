using System.Drawing;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region Vector markers
		/// <summary>
		/// The vector's X and Y are in axis units: its far end is the pixel of the marker position
		/// plus the vector, on the marker's Y axis.
		/// </summary>
		partial void PaintMarkerVector(Graphics graphics, Pen pen, Marker marker, int x, int y, int size)
		{
			Vector vector = marker.Vector;
			vector.Draw(graphics, pen, x, y, XToPixel(marker.PositionX + vector.X), YToPixel(marker.PositionY + vector.Y, marker.YAxis));
		}
		#endregion
	}
}
