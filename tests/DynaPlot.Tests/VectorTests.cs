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
		public void TangentTurnsTheVectorAQuarterTurnAboutTheMarkersPoint()
		{
			// On screen y grows downwards, so the turned vector runs from (50, 50) up to (50, 20).
			Assert.Equal(new[] { false, true, true }, Draw(VectorDirection.None, true, new Point(70, 50), new Point(50, 40), new Point(50, 25)));
		}
	}
}
