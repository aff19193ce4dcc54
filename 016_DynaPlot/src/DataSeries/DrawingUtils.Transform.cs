namespace DataSeries
{
	using System;
	using System.Drawing;
	using DynaPlot;

	internal partial class DrawingUtils
	{
		private static readonly string[] EngineeringPrefixes = { "a", "f", "p", "n", "\u00b5", "m", "", "k", "M", "G", "T", "P", "E" };

		internal static void DrawRectangle(Graphics graphics, Pen pen, Rectangle rectangle)
		{
			DrawRectangle(graphics, pen, rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height);
		}

		internal static void DrawTriangleUp(Graphics graphics, Pen pen, Point center, int size)
		{
			DrawClosedShape(graphics, pen, new Point(center.X, center.Y - size), new Point(center.X + size, center.Y + size), new Point(center.X - size, center.Y + size));
		}

		internal static void DrawTriangleDown(Graphics graphics, Pen pen, Point center, int size)
		{
			DrawClosedShape(graphics, pen, new Point(center.X - size, center.Y - size), new Point(center.X + size, center.Y - size), new Point(center.X, center.Y + size));
		}

		internal static void DrawDiamond(Graphics graphics, Pen pen, Point center, int size)
		{
			DrawClosedShape(graphics, pen, new Point(center.X, center.Y - size), new Point(center.X + size, center.Y), new Point(center.X, center.Y + size), new Point(center.X - size, center.Y));
		}

		private static void DrawClosedShape(Graphics graphics, Pen pen, params Point[] corners)
		{
			if (!pen.Color.Equals(Color.Transparent))
				graphics.DrawPolygon(pen, corners);
		}

		/// <summary>
		/// Formats a value in engineering notation: the mantissa in the given number format, followed by
		/// the SI prefix of the power of 1000 that the larger end of the axis range falls into, so
		/// every label of an axis carries the same prefix. With padding, a label without a prefix gets
		/// a blank in its place so that the labels line up.
		/// </summary>
		internal static string FormatEngineering(double value, string format, double from, double to, bool padding)
		{
			int group = GetExponentGroup(Math.Max(Math.Abs(from), Math.Abs(to)));
			double mantissa = value / Math.Pow(10.0, 3 * group);
			string prefix = EngineeringPrefixes[group + 6];
			if (padding && prefix.Length == 0)
				prefix = " ";
			if (string.IsNullOrEmpty(format))
				format = "G4";
			return mantissa.ToString(format, InvariantNumberFormat) + prefix;
		}

		/// <summary>
		/// Maps count data points, starting at srcStart, into pixels inside area for the range box
		/// (left/right = X from/to, bottom/top = Y from/to), linear or logarithmic per axis, in the
		/// same way as the control's XToPixel/YToPixel. The pixels are written to points from dstStart
		/// on, shifted by (offsetX, offsetY); with clip set they are clamped to area. first and last
		/// give the first and the last point (counted from srcStart) whose X lies in the range, or -1.
		/// </summary>
		internal static void TransformPoints(Rectangle area, double[] xValues, double[] yValues, int srcStart, ref Point[] points, int dstStart, int count, out int first, out int last, BoundingBox range, ScaleType xScale, ScaleType yScale, bool clip, int offsetX, int offsetY)
		{
			first = -1;
			last = -1;
			if (points == null || points.Length < dstStart + count)
				Array.Resize(ref points, dstStart + count);
			bool logX = xScale == ScaleType.Log;
			bool logY = yScale == ScaleType.Log;
			double left = logX ? Math.Log(range.left) : range.left;
			double right = logX ? Math.Log(range.right) : range.right;
			double bottom = logY ? Math.Log(range.bottom) : range.bottom;
			double top = logY ? Math.Log(range.top) : range.top;
			double scaleX = (area.Width - 1) / (right - left);
			double scaleY = (area.Top - area.Bottom + 1) / (top - bottom);
			double xMin = Math.Min(range.left, range.right);
			double xMax = Math.Max(range.left, range.right);
			for (int i = 0; i < count; i++)
			{
				double x = xValues[srcStart + i];
				double y = yValues[srcStart + i];
				if (x >= xMin && x <= xMax)
				{
					if (first < 0)
						first = i;
					last = i;
				}
				double px = area.Left + scaleX * ((logX ? Math.Log(x) : x) - left) + offsetX;
				double py = area.Bottom + scaleY * ((logY ? Math.Log(y) : y) - bottom) + offsetY;
				if (clip)
				{
					px = Math.Max(area.Left, Math.Min(area.Right - 1, px));
					py = Math.Max(area.Top, Math.Min(area.Bottom - 1, py));
				}
				points[dstStart + i] = new Point(ToPixel(px), ToPixel(py));
			}
		}

		/// <summary>
		/// Rounds a pixel coordinate and keeps it within the range GDI+ can draw.
		/// </summary>
		private static int ToPixel(double value)
		{
			if (double.IsNaN(value))
				return 0;
			return (int)Math.Floor(Math.Max(-1.0e6, Math.Min(1.0e6, value)) + 0.5);
		}
	}
}
