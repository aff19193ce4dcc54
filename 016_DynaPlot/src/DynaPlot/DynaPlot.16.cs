using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region Cursors
		private void UpdateCursorPixels(Graphics g)
		{
		}

		private void PaintCursorLabels(Graphics g)
		{
		}

		private string FilterAxisLabels(int line)
		{
			return "";
		}

		private void LockCursor(int pointIndex)
		{
		}

		private void UpdateCursorPosition(int curveIndex)
		{
		}

		private void RefreshCursors()
		{
		}

		private void SetCursorMode(bool on)
		{
		}

		private void SetActiveCursorIndex(int index)
		{
		}

		private void SetCursorLock(int curveIndex, int pointIndex)
		{
		}

		private void DrawCursorShape(int x, int y, CursorType type, int size, Color color)
		{
		}
		#endregion
	}
}
