using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region User actions
		private bool OnKeyDown_internal(Message msg)
		{
			return false;
		}

		private bool BeginMouseZoom(Point point, bool checkOnly)
		{
			return false;
		}
		#endregion

		#region Autoscale
		private void ReconnectCurvesToAxes()
		{
		}

		private void AutoScaleSingleAxis(AxisType axisType)
		{
		}
		#endregion
	}
}
