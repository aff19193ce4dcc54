using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region Layout and drawing of a frame
		private void DrawAxes(Graphics g, Rectangle clientRect)
		{
		}

		private void DrawLegendSelection(int index)
		{
		}

		private void InvalidateLegendItem(int index)
		{
		}

		#endregion
	}
}
