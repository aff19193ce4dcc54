/*
 * The tests check what the chart draws. Each one prints the chart into a bitmap and probes pixels
 * at data coordinates mapped through the axes. NewChart gives a 400 x 300 chart with X 0..10, Y
 * -2..2 and no grid, so no grid lines land on a probe. Near accepts a colour anywhere in the 3 x 3
 * pixels around a point, which allows for rounding and for the dotted band fill. The flashing and
 * drag tests need a shown form, because they depend on timer-driven painting and mouse handling.
 */
using System.Drawing;
using System.Linq;
using Xunit;

namespace DynaPlot.Tests
{
	public class CurveDrawingTests
	{
		static DynaPlot NewChart()
		{
			var chart = new DynaPlot { Size = new Size(400, 300) };
			chart.Axes.XAxis.From = 0;
			chart.Axes.XAxis.To = 10;
			chart.Axes.YAxis.From = -2;
			chart.Axes.YAxis.To = 2;
			chart.Axes.XAxis.GridType = GridType.None;
			chart.Axes.YAxis.GridType = GridType.None;
			return chart;
		}

		static Bitmap Render(DynaPlot chart)
		{
			// The caller owns the returned bitmap and disposes it.
			var image = new Bitmap(chart.Width, chart.Height);
			using (var g = Graphics.FromImage(image))
				chart.Print(g);
			return image;
		}

		// Whether the colour is within a pixel of the data point (the grey band pattern leaves
		// every other pixel out).
		static bool Near(DynaPlot chart, Bitmap image, double x, double y, Color colour)
		{
			// The coordinates are not checked against the image, so a probe must lie at least one
			// pixel inside it.
			int px = chart.Axes.XAxis.PixelCoordinate(x), py = chart.Axes.YAxis.PixelCoordinate(y);
			for (int dx = -1; dx <= 1; dx++)
				for (int dy = -1; dy <= 1; dy++)
					if (image.GetPixel(px + dx, py + dy).ToArgb() == colour.ToArgb())
						return true;
			return false;
		}

		static Curve AddCurve(DynaPlot chart, double[] x, double[] y, Color colour)
		{
			// Names taken from the current count (C0, C1, ...) keep each added curve's name
			// distinct.
			Curve curve = chart.DataCurves.Add("C" + chart.DataCurves.Count, x, y).Curve;
			curve.PenStyle.Color = colour;
			return curve;
		}

		[Fact]
		public void StepHoldsEachValueUntilTheNextPointLineJoinsThemStraight()
		{
			using (var chart = NewChart())
			{
				Curve curve = AddCurve(chart, new[] { 1.0, 9 }, new[] { -1.0, 1 }, Color.Red);
				// From (1, -1) to (9, 1), a step holds -1 until x = 9 and then rises straight up.
				// So (5, -1) and (9, 0) are red, while the midpoint (5, 0) is not.
				curve.InterpolationMethod = InterpolationMethod.Step;
				using (var image = Render(chart))
				{
					Assert.True(Near(chart, image, 5, -1, Color.Red));
					Assert.True(Near(chart, image, 9, 0, Color.Red));
					Assert.False(Near(chart, image, 5, 0, Color.Red));
				}
				// A straight line from (1, -1) to (9, 1) passes through (5, 0) and not through (5,
				// -1).
				curve.InterpolationMethod = InterpolationMethod.Line;
				using (var image = Render(chart))
				{
					Assert.True(Near(chart, image, 5, 0, Color.Red));
					Assert.False(Near(chart, image, 5, -1, Color.Red));
				}
				// With no interpolation only the boxes at the two points are drawn, so nothing is
				// red between them.
				curve.InterpolationMethod = InterpolationMethod.None;
				curve.PointStyle = PointStyle.Box;
				using (var image = Render(chart))
				{
					Assert.True(Near(chart, image, 1, -1, Color.Red));
					Assert.False(Near(chart, image, 5, 0, Color.Red));
				}
			}
		}

		[Fact]
		public void BandsReachTheBaseLineOrThePlotEdgeAndBarsKeepTheirWidth()
		{
			using (var chart = NewChart())
			{
				Curve curve = AddCurve(chart, new[] { 2.0, 8 }, new[] { 1.0, 1 }, Color.Red);
				curve.Style = CurveStyles.FilledBand;
				curve.BaseLineY = 0;
				using (var image = Render(chart))
				{
					Assert.True(Near(chart, image, 5, 0.5, Color.LightGray));
					Assert.False(Near(chart, image, 5, -0.5, Color.LightGray));
				}
				// BandFromBottom fills down to the plot's lower edge at -2, so -1.5 is filled.
				curve.Style = CurveStyles.FilledBand | CurveStyles.BandFromBottom;
				using (var image = Render(chart))
					Assert.True(Near(chart, image, 5, -1.5, Color.LightGray));
				// BandFromTop fills from the curve up to the top edge at 2: 1.5 is filled and 0.5,
				// below the curve, is not.
				curve.Style = CurveStyles.FilledBand | CurveStyles.BandFromTop;
				using (var image = Render(chart))
				{
					Assert.True(Near(chart, image, 5, 1.5, Color.LightGray));
					Assert.False(Near(chart, image, 5, 0.5, Color.LightGray));
				}
				curve.Style = CurveStyles.FilledBand | CurveStyles.BandWidth;
				// With a band width of 2, the fill becomes bars at the points: x = 2.5 lies in the
				// bar of the point at x = 2, while x = 5 lies between the bars and stays empty.
				curve.BandWidth = 2;
				using (var image = Render(chart))
				{
					Assert.True(Near(chart, image, 2.5, 0.5, Color.LightGray));
					Assert.False(Near(chart, image, 5, 0.5, Color.LightGray));
				}
			}
		}

		[Fact]
		public void TheTrackOutOfToleranceIsDrawnWithTheOutOfBoundsPen()
		{
			using (var chart = NewChart())
			{
				ToleranceCurve limit = chart.ToleranceCurves.Add("T", new[] { 0.0, 10 }, new[] { 1.0, 1 }, -1, ToleranceType.Upper, true, true);
				limit.Decoration = false;
				// This line rises from 0 to 2 over x = 1..9 and crosses the upper limit of 1 at x
				// = 5.
				AddCurve(chart, new[] { 1.0, 9 }, new[] { 0.0, 2 }, Color.Lime);
				using (var image = Render(chart))
				{
					// At x = 3 the line is at 0.5, under the limit, and keeps its own colour. At x
					// = 7 it is at 1.5, over the limit, and takes the out-of-bounds pen instead.
					Assert.True(Near(chart, image, 3, 0.5, Color.Lime));
					Assert.True(Near(chart, image, 7, 1.5, chart.DataCurves.OutOfBoundsPen.Color));
					Assert.False(Near(chart, image, 7, 1.5, Color.Lime));
				}
			}
		}

		[Fact]
		public void RotateAndSetDrawOrderRenumberTheCurves()
		{
			using (var chart = NewChart())
			{
				for (int i = 0; i < 3; i++)
					AddCurve(chart, new[] { 1.0, 9 }, new[] { 0.0, 1 }, Color.Red);
				// DrawIndex counts from 1, in order of addition.
				int[] Order() => Enumerable.Range(0, 3).Select(i => chart.DataCurves[i].Curve.DrawIndex).ToArray();
				Assert.Equal(new[] { 1, 2, 3 }, Order());
				// Rotating forward adds 1 to each draw index and wraps 3 round to 1: [1,2,3]
				// becomes [3,1,2]. Rotating back undoes this.
				chart.DataCurves.RotateDrawOrder(true);
				Assert.Equal(new[] { 3, 1, 2 }, Order());
				chart.DataCurves.RotateDrawOrder(false);
				Assert.Equal(new[] { 1, 2, 3 }, Order());
				// The curve at index 2 takes draw index 1 and the others move up behind it:
				// [1,2,3] becomes [2,3,1].
				chart.DataCurves.SetDrawOrder(2, 1);
				Assert.Equal(new[] { 2, 3, 1 }, Order());
			}
		}

		[Fact]
		public void AMarkersBoundsHoldItsTextWhereItsPositionPutsIt()
		{
			using (var chart = NewChart())
			{
				Marker marker = chart.Markers.Add(5, 0, Color.Red, MarkerType.Cross);
				marker.Name = "Marker";
				marker.Active = true;
				// The chart is rendered before each measurement, so HitTest works on bounds for
				// the current text position.
				Render(chart).Dispose();
				int x = chart.Axes.XAxis.PixelCoordinate(5), y = chart.Axes.YAxis.PixelCoordinate(0);
				// How far the marker's bounds reach from its point to the left (-1) or right (1), whatever the font.
				int Reach(int side) { int d = 0; while (chart.Markers.HitTest(x + side * (d + 1), y) == 0) d++; return d; }
				// Right: the text ends at the marker, so the bounds reach further left than the symbol does right.
				Assert.True(Reach(-1) > Reach(1));
				marker.TextPosition = MarkerPositions.Left;
				Render(chart).Dispose();
				Assert.True(Reach(1) > Reach(-1));
			}
		}

		[Fact]
		public void AFlashingCurveBlinksBetweenTwoDashPatterns()
		{
			using (var form = new System.Windows.Forms.Form { Size = new Size(450, 350) })
			using (var chart = NewChart())
			{
				form.Controls.Add(chart);
				Curve curve = AddCurve(chart, new[] { 1.0, 9 }, new[] { -1.0, 1 }, Color.Red);
				form.Show();
				int paints = 0;
				var seen = new System.Collections.Generic.HashSet<LineStyle>();
				// Each paint records the pen style in use at that moment, which captures both
				// phases of the blink.
				chart.Paint += (s, e) => { paints++; seen.Add(curve.PenStyle.Style); };
				curve.Flashing = true;
				var until = System.DateTime.Now.AddSeconds(1);
				while (System.DateTime.Now < until)
				{
					System.Windows.Forms.Application.DoEvents();
					System.Threading.Thread.Sleep(5);
				}
				// Once flashing stops, the pen must be back to solid.
				curve.Flashing = false;
				Assert.True(paints > 3, "paints: " + paints);
				Assert.Contains(LineStyle.Dash, seen);
				Assert.Contains(LineStyle.Dot5, seen);
				Assert.Equal(LineStyle.Solid, curve.PenStyle.Style);
			}
		}

		[Fact]
		public void AnActiveMarkerFollowsALeftDrag()
		{
			using (var form = new System.Windows.Forms.Form { Size = new Size(450, 350) })
			using (var chart = NewChart())
			{
				form.Controls.Add(chart);
				Marker marker = chart.Markers.Add(5, 0, Color.Red, MarkerType.Box);
				marker.Active = true;
				form.Show();
				System.Windows.Forms.Application.DoEvents();
				// OnMouseMove is protected, so it is called through reflection to feed moves with
				// the left button held, without a real mouse.
				var onMouseMove = typeof(System.Windows.Forms.Control).GetMethod("OnMouseMove", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic);
				void Move(int px, int py) => onMouseMove.Invoke(chart, new object[] { new System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, px, py, 0) });
				int x = chart.Axes.XAxis.PixelCoordinate(5), y = chart.Axes.YAxis.PixelCoordinate(0);
				// The first move lands on the marker's own pixel and picks it up; the second drags
				// it to (7, 1). The check uses one decimal place because pixels round the data
				// position.
				Move(x, y);
				Move(chart.Axes.XAxis.PixelCoordinate(7), chart.Axes.YAxis.PixelCoordinate(1));
				Assert.Equal(7, marker.PositionX, 1);
				Assert.Equal(1, marker.PositionY, 1);
			}
		}
	}
}
