using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region Curves and markers
		private void DrawCurveCollection(Graphics g, ICurveCollection curves, bool forPrinting)
		{
		}

		private void PaintMarker(Graphics graphics, Font font, Marker marker)
		{
		}
		#endregion
	}
}
