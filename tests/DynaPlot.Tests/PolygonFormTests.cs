using System.Drawing;
using System.Linq;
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
				// a grid line through the middle of the ellipse (x 3 to 17), wherever the tick step puts it;
				// ticks lie at least a tenth of the X range (-11 to 21) apart, so one unit beside it is off the grid
				double grid = chart.Axes.XAxis.Labels.Cast<Label>().Select(l => l.Position).First(p => p > 5 && p < 15);
				Assert.Equal(fill, ColourAt(chart, grid, 25));
				form.DrawBehindGrid.CheckState = CheckState.Checked;
				Assert.True(chart.DataCurves[0].Curve.DrawBehindGrid);
				Assert.NotEqual(fill, ColourAt(chart, grid, 25));
				Assert.Equal(fill, ColourAt(chart, grid + 1, 25));
			}
		}
	}
}
