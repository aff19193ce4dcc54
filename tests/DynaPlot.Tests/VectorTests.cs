using System.Drawing;
using Xunit;

namespace DynaPlot.Tests
{
	public class VectorTests
	{
		// Draws a vector of 30 pixels to the right of (50, 50) and tells for each probe whether a
		// pixel of the 3x3 square around it was drawn on.
		static bool[] Draw(VectorDirection direction, bool tangent, params Point[] probes)
		{
			var vector = new Vector(1, 0, direction, redraw => { });
			vector.Tangent = tangent;
			using (var bitmap = new Bitmap(100, 100))
			{
				using (Graphics g = Graphics.FromImage(bitmap))
				{
					g.Clear(Color.Black);
					vector.Draw(g, System.Drawing.Pens.White, 50, 50, 80, 50);
				}
				var drawn = new bool[probes.Length];
				for (int i = 0; i < probes.Length; i++)
					for (int dx = -1; dx <= 1; dx++)
						for (int dy = -1; dy <= 1; dy++)
							drawn[i] |= bitmap.GetPixel(probes[i].X + dx, probes[i].Y + dy).R > 0;
				return drawn;
			}
		}

		// Beside the line, 7 pixels back from each end: only an arrow head reaches there.
		static readonly Point NearFarEnd = new Point(73, 53), NearMarker = new Point(57, 53);

		[Fact]
		public void OutHeadsTheFarEndInHeadsTheMarkersPointNoneHasNoHead()
		{
			Assert.Equal(new[] { true, false }, Draw(VectorDirection.Out, false, NearFarEnd, NearMarker));
			Assert.Equal(new[] { false, true }, Draw(VectorDirection.In, false, NearFarEnd, NearMarker));
			Assert.Equal(new[] { false, false }, Draw(VectorDirection.None, false, NearFarEnd, NearMarker));
		}

		[Fact]
		public void AVectorMarkerOnTheChartRunsFromItsPositionByItsXAndY()
		{
			var chart = new DynaPlot { Size = new Size(400, 300) };
			chart.Axes.XAxis.From = chart.Axes.YAxis.From = 0;
			chart.Axes.XAxis.To = chart.Axes.YAxis.To = 10;
			chart.Axes.XAxis.GridType = chart.Axes.YAxis.GridType = GridType.None;
			Marker marker = chart.Markers.Add(5, 5, Color.Red, MarkerType.Vector);
			marker.Vector.Angle = 0;
			marker.Vector.Length = 2;
			Assert.Equal(new[] { true, false, false }, Render(chart, 6, 5, 4, 5, 5, 6));
		}

		// Paints the chart and tells for each (x, y) in axis units whether the marker's red is
		// within a pixel of it.
		static bool[] Render(DynaPlot chart, params double[] points)
		{
			using (var image = new Bitmap(chart.Width, chart.Height))
			{
				using (Graphics g = Graphics.FromImage(image))
					chart.Print(g);
				var drawn = new bool[points.Length / 2];
				for (int i = 0; i < drawn.Length; i++)
				{
					int px = chart.Axes.XAxis.PixelCoordinate(points[2 * i]), py = chart.Axes.YAxis.PixelCoordinate(points[2 * i + 1]);
					for (int dx = -1; dx <= 1; dx++)
						for (int dy = -1; dy <= 1; dy++)
							drawn[i] |= image.GetPixel(px + dx, py + dy).ToArgb() == Color.Red.ToArgb();
				}
				return drawn;
			}
		}

		[Fact]
		public void TangentTurnsTheVectorAQuarterTurnAboutTheMarkersPoint()
		{
			// On screen y grows downwards, so the turned vector runs from (50, 50) up to (50, 20).
			Assert.Equal(new[] { false, true, true }, Draw(VectorDirection.None, true, new Point(70, 50), new Point(50, 40), new Point(50, 25)));
		}
	}
}
