/*
 * The tests check data bitmaps and the logo by printing the chart into a bitmap and testing pixel
 * colours at points computed from the axes. They also check that changes to the collections
 * trigger a repaint. ChartWithImage writes a solid red 40 x 30 file to the temp folder and places
 * it on axes running 0..100 in both directions. The image spans 40 / 2 = 20 units in X and 30 / 1
 * = 30 in Y.
 */
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace DynaPlot.Tests
{
	public class DataBitmapTests
	{
		// A 40 x 30 red image, at (20, 30) with 2 pixels per X unit and 1 per Y unit: it spans X 20..40, Y 30..60.
		static DynaPlot ChartWithImage(Form form)
		{
			// A fixed path means each call overwrites the same file with the same content; a later
			// test reuses this path.
			string file = Path.Combine(Path.GetTempPath(), "bitmaps-red.bmp");
			using (var image = new Bitmap(40, 30))
			{
				using (Graphics g = Graphics.FromImage(image))
					g.Clear(Color.Red);
				image.Save(file);
			}
			var chart = new DynaPlot { Size = new Size(400, 300) };
			form.Controls.Add(chart);
			chart.Axes.XAxis.From = chart.Axes.YAxis.From = 0;
			chart.Axes.XAxis.To = chart.Axes.YAxis.To = 100;
			chart.DataBitmaps.Add("red", file, 20, 30, 2, 1);
			return chart;
		}

		static Bitmap Print(DynaPlot chart)
		{
			var frame = new Bitmap(chart.Width, chart.Height);
			using (Graphics g = Graphics.FromImage(frame))
				chart.Print(g);
			return frame;
		}

		static bool IsRed(Bitmap frame, int x, int y)
		{
			return frame.GetPixel(x, y).ToArgb() == Color.Red.ToArgb();
		}

		[Fact]
		public void ALogoIsDrawnAtTheTopRightOfThePlotCellUntilItIsSetEmpty()
		{
			string file = Path.Combine(Path.GetTempPath(), "logo-orange.bmp");
			using (var image = new Bitmap(12, 8))
			{
				using (Graphics g = Graphics.FromImage(image))
					g.Clear(Color.Orange);
				image.Save(file);
			}
			using (var form = new Form())
			{
				var chart = new DynaPlot { Size = new Size(400, 300) };
				form.Controls.Add(chart);
				chart.Logo = file;
				Rectangle cell = chart.Layout.Bounds;
				// Right - 12 is the leftmost column of a 12-pixel-wide image that ends at the
				// cell's right edge, and Top + 7 is its eighth and last row, so the probe hits the
				// logo's lower left pixel.
				Assert.Equal(Color.Orange.ToArgb(), Print(chart).GetPixel(cell.Right - 12, cell.Top + 7).ToArgb());
				chart.Logo = "";
				Assert.NotEqual(Color.Orange.ToArgb(), Print(chart).GetPixel(cell.Right - 12, cell.Top + 7).ToArgb());
			}
		}

		[Fact]
		public void InNormalModeTheImageCoversItsDataRectangle()
		{
			using (var form = new Form())
			{
				DynaPlot chart = ChartWithImage(form);
				Bitmap frame = Print(chart);
				Axis x = chart.Axes.XAxis, y = chart.Axes.YAxis;
				// The first two probes lie 2 units inside opposite corners of the 20..40 x 30..60
				// rectangle; the last two lie 2 units beyond its right and top edges.
				Assert.True(IsRed(frame, x.PixelCoordinate(22), y.PixelCoordinate(32)));
				Assert.True(IsRed(frame, x.PixelCoordinate(38), y.PixelCoordinate(58)));
				Assert.False(IsRed(frame, x.PixelCoordinate(42), y.PixelCoordinate(45)));
				Assert.False(IsRed(frame, x.PixelCoordinate(30), y.PixelCoordinate(62)));
			}
		}

		[Fact]
		public void InBitmapModeTheImageKeepsItsPixelSizeWithItsCornerAtItsPositionTimesTheResolution()
		{
			using (var form = new Form())
			{
				DynaPlot chart = ChartWithImage(form);
				chart.Axes.BitmapMode.State = true;
				Bitmap frame = Print(chart);
				// the lower left corner sits 20 * 2 pixels right of and 30 * 1 above data (0, 0)
				int left = chart.Axes.XAxis.PixelCoordinate(0) + 40, bottom = chart.Axes.YAxis.PixelCoordinate(0) - 30;
				// The probes sit just inside the 40 x 30 pixel block; 41 pixels right or 31 up
				// fall outside it.
				Assert.True(IsRed(frame, left + 1, bottom - 2));
				Assert.True(IsRed(frame, left + 38, bottom - 29));
				Assert.False(IsRed(frame, left + 41, bottom - 15));
				Assert.False(IsRed(frame, left + 20, bottom - 31));
			}
		}

		[Fact]
		public void AutoScaleFitsTheAxesToTheImagesDataRectangleBeforeItWasDrawn()
		{
			using (var form = new Form())
			{
				DynaPlot chart = ChartWithImage(form);
				// No Print happens before this, so the scaling must come from the image's position
				// and size alone: 20..40 and 30..60.
				chart.Axes.AutoScale();
				Assert.Equal(new[] { 20.0, 40, 30, 60 }, new[] { chart.Axes.XAxis.From, chart.Axes.XAxis.To, chart.Axes.YAxis.From, chart.Axes.YAxis.To });
			}
		}

		static bool Redraws(DynaPlot chart, System.Action change)
		{
			bool painted = false;
			PaintEventHandler paint = (s, e) => painted = true;
			Application.DoEvents();
			chart.Paint += paint;
			change();
			Application.DoEvents();
			chart.Paint -= paint;
			return painted;
		}

		[Fact]
		public void AddingAndRemovingMarkersAndRemovingImagesAndLabelsRequestARedraw()
		{
			using (var form = new Form())
			{
				DynaPlot chart = ChartWithImage(form);
				chart.Axes.XAxis.Labels.Add("a", 10);
				// The form must be shown for Paint to be raised at all.
				form.Show();
				Assert.True(Redraws(chart, () => chart.Markers.Add(10, 10, Color.Blue, MarkerType.Diamond)));
				Assert.True(Redraws(chart, () => chart.Markers.RemoveAt(0)));
				chart.Markers.Add(10, 10, Color.Blue, MarkerType.Diamond);
				Assert.True(Redraws(chart, () => chart.Markers.Clear()));
				Assert.True(Redraws(chart, () => chart.Axes.XAxis.Labels.RemoveAt(0)));
				Assert.True(Redraws(chart, () => chart.DataBitmaps.RemoveAt(0)));
				// The image is added again so that Clear has something to remove.
				chart.DataBitmaps.Add("red", Path.Combine(Path.GetTempPath(), "bitmaps-red.bmp"), 20, 30, 2, 1);
				Assert.True(Redraws(chart, () => chart.DataBitmaps.Clear()));
			}
		}
	}
}
