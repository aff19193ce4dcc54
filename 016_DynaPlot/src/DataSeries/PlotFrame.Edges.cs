namespace DataSeries {
	using System.Drawing;

	internal partial class PlotFrame {
		/// <summary>
		/// Draws width nested one-pixel lines along the top and left edges of bounds, stepping inward.
		/// </summary>
		internal static void DrawTopLeftEdge(Graphics graphics, Pen pen, Rectangle bounds, int width) {
			for (int i = 0; i < width; i++) {
				graphics.DrawLine(pen, bounds.Left + i, bounds.Bottom - 1 - i, bounds.Left + i, bounds.Top + i);
				graphics.DrawLine(pen, bounds.Left + i, bounds.Top + i, bounds.Right - 1 - i, bounds.Top + i);
			}
		}

		/// <summary>
		/// Draws width nested one-pixel lines along the bottom and right edges of bounds, stepping inward.
		/// </summary>
		internal static void DrawBottomRightEdge(Graphics graphics, Pen pen, Rectangle bounds, int width) {
			for (int i = 0; i < width; i++) {
				graphics.DrawLine(pen, bounds.Right - 1 - i, bounds.Top + i, bounds.Right - 1 - i, bounds.Bottom - 1 - i);
				graphics.DrawLine(pen, bounds.Left + i, bounds.Bottom - 1 - i, bounds.Right - 1 - i, bounds.Bottom - 1 - i);
			}
		}
	}
}
