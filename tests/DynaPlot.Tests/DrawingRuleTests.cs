/*
 * Checks small drawing helpers and one data series directly, without a chart control. It covers
 * how data values map to pixel points on linear and log scales, how engineering prefixes are
 * picked for numbers, how rotated text is framed and anchored, and how a NEW splice replaces a
 * series. Each test calls its helper with fixed inputs and compares exact or narrowly bounded
 * results. A bitmap-backed Graphics is created only for measuring text.
 */
using System.Drawing;
using DataSeries;
using Xunit;

namespace DynaPlot.Tests
{
	public class DrawingRuleTests
	{
		[Fact]
		public void TransformPointsMapsTheRangeOntoTheAreaLinearAndLog()
		{
			var area = new Rectangle(10, 10, 101, 51);
			var points = new Point[3];
			// The area spans x 10 to 110 and the box spans 0 to 100, so x 50 lands at 10 + 50 =
			// 60. The point at x -5 still gets a pixel (5), left of the area. Only index 1 lies
			// inside the box, so first and last both come out as 1.
			DrawingUtils.TransformPoints(area, new[] { -5.0, 50, 500 }, new[] { 0.0, 25, 50 }, 0, ref points, 0, 3,
				out int first, out int last, new BoundingBox(0, 50, 100, 0), ScaleType.Lin, ScaleType.Lin, false, 0, 0);
			Assert.Equal(new Point(60, 36), points[1]);
			Assert.Equal(new Point(5, 61), points[0]);
			Assert.Equal((1, 1), (first, last));

			// On the log scale the box covers the three decades from 1 to 1000. The value 10 is
			// one decade in, so it lands a third of the way: 10 + 100/3 ≈ 43. All three points are
			// inside, giving first 0 and last 2.
			DrawingUtils.TransformPoints(area, new[] { 1.0, 10, 1000 }, new[] { 1.0, 1, 1 }, 0, ref points, 0, 3,
				out first, out last, new BoundingBox(1, 10, 1000, 1), ScaleType.Log, ScaleType.Log, false, 0, 0);
			Assert.Equal(new[] { 10, 43, 110 }, new[] { points[0].X, points[1].X, points[2].X });
			Assert.Equal((0, 2), (first, last));
		}

		[Fact]
		public void FormatEngineeringUsesThePrefixOfTheAxisRange()
		{
			// The prefix follows the axis range, not the value. A 0..2000 range gives "k", so 500
			// prints as "0.5k" rather than "500". A 0..0.005 range gives "m". In the last case the
			// result ends in a space instead of a prefix letter.
			Assert.Equal("1.5k", DrawingUtils.FormatEngineering(1500, "0.0", 0, 2000, false));
			Assert.Equal("0.5k", DrawingUtils.FormatEngineering(500, "0.0", 0, 2000, false));
			Assert.Equal("2.0m", DrawingUtils.FormatEngineering(0.002, "0.0", 0, 0.005, false));
			Assert.Equal("5.0 ", DrawingUtils.FormatEngineering(5, "0.0", 0, 10, true));
		}

		[Fact]
		public void TextRotationTurnsTheFramingBoxAndCentresTheText()
		{
			// Unrotated, the framing box matches the measured text size, within a pixel in height.
			// At 90 degrees width and height swap, within a pixel. The CENTRAL anchor puts the
			// location at about minus half the text height in X and plus half its width in Y.
			using (var bitmap = new Bitmap(10, 10))
			using (var g = Graphics.FromImage(bitmap))
			{
				var text = new TextDescriptor((DynaPlot.BoolChangedHandler)null);
				text.UpdateFont(400, 1.0);
				text.BuildLayout(g, "Hello", "Hello", "Hello");
				SizeF size = DrawingUtils.MeasureMultilineText(g, "Hello", text.Font);
				int w = (int)size.Width, h = (int)size.Height;
				Assert.Equal(w, text.GetFramingRect().Width);
				Assert.InRange(text.GetFramingRect().Height, h - 1, h);

				text.Orientation = 90;
				text.Anchor = TextDescriptor.TextAnchor.CENTRAL;
				text.BuildLayout(g, "Hello", "Hello", "Hello");
				Rectangle framing = text.GetFramingRect();
				Assert.InRange(framing.Width, h - 1, h + 1);
				Assert.InRange(framing.Height, w - 1, w + 1);
				Point location = text.ComputeLocation();
				Assert.InRange(location.X, -h / 2 - 1, -h / 2 + 1);
				Assert.InRange(location.Y, w / 2 - 1, w / 2 + 1);
			}
		}

		[Fact]
		public void NewDataResizesTheSeries()
		{
			var series = new LinearSeries();
			// The end index -1 with NEW takes the whole array. The second splice with two values
			// shrinks the count from 3 to 2, and the contents become exactly the new values.
			series.Splice(new[] { 1.0, 2, 3 }, 0, -1, StoreAction.NEW);
			Assert.Equal(3, series.GetCount());
			series.Splice(new[] { 7.0, 8 }, 0, -1, StoreAction.NEW);
			series.ToArray(out double[] values);
			Assert.Equal(new[] { 7.0, 8 }, values);
		}
	}
}
