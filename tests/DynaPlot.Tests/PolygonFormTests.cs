using System.Drawing;
using System.Windows.Forms;
using Xunit;

namespace DynaPlot.Tests
{
	public class PolygonFormTests
	{
		static int ColourAt(DynaPlot chart, double x, double y)
		{
			using (var image = new Bitmap(chart.Width, chart.Height))
			{
				using (var g = Graphics.FromImage(image))
					chart.Print(g);
				return image.GetPixel(chart.Axes.XAxis.PixelCoordinate(x), chart.Axes.YAxis.PixelCoordinate(y)).ToArgb();
			}
		}

		[Fact]
		public void TheEllipseIsAFilledPolygon()
		{
			using (var form = new Polygon.Form1())
			{
				form.Show();
				Application.DoEvents();
				DynaPlot chart = form.DynaPlot1;
				int fill = chart.DataCurves[0].Curve.PenStyle.Color.ToArgb();
				Assert.Equal(15, chart.DataCurves[0].Curve.Length);
				Assert.Equal(fill, ColourAt(chart, 12, 30));
				Assert.Equal(fill, ColourAt(chart, 6, -40));
				Assert.NotEqual(fill, ColourAt(chart, 18, 60));
			}
		}

		[Fact]
		public void DrawBehindGridPutsThePolygonBehindTheGridLines()
		{
			using (var form = new Polygon.Form1())
			{
				form.Show();
				Application.DoEvents();
				DynaPlot chart = form.DynaPlot1;
				int fill = chart.DataCurves[0].Curve.PenStyle.Color.ToArgb();
				// the grid line at x = 10 runs through the middle of the ellipse
				Assert.Equal(fill, ColourAt(chart, 10, 25));
				form.DrawBehindGrid.CheckState = CheckState.Checked;
				Assert.True(chart.DataCurves[0].Curve.DrawBehindGrid);
				Assert.NotEqual(fill, ColourAt(chart, 10, 25));
				Assert.Equal(fill, ColourAt(chart, 11, 25));
			}
		}
	}
}
