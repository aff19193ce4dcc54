/*
 * Checks that SaveSkin and LoadSkin round-trip a chart's look. Every border, background, pen and
 * pen-style list setting is changed, saved, loaded into a new chart and saved again, and the two
 * files must match byte for byte. A file that is not a skin is refused with the library's own
 * exception and leaves the chart as it was.
 */
using System.Drawing;
using System.IO;
using Xunit;

namespace DynaPlot.Tests
{
	public class SkinTests
	{
		// Sets every setting SaveSkin writes to a value other than the control's default.
		static void ChangeEverySkinSetting(DynaPlot plot)
		{
			// The same values go to the chart's and the plot's border, so both parts must be saved
			// and loaded.
			foreach (Border border in new[] { plot.Chart.Border, plot.Plot.Border })
			{
				border.Type = BorderType.EtchedIn;
				border.TypeHighlight = BorderType.FrameIn;
				border.Color = Color.Olive;
				border.ColorHighlight = Color.Teal;
				border.SizingFactor = 77;
				border.MaxWidth = 9;
			}
			foreach (Background background in new[] { plot.Chart.Background, plot.Plot.Background })
			{
				background.Color = Color.Beige;
				background.StretchBitmap = true;
				background.Transparent = true;
			}
			Pens pens = plot.Plot.Pens;
			foreach (PenStyle pen in new[] { pens.XMajor, pens.XMinor, pens.YMajor, pens.YMinor, pens.Y1Major, pens.Y1Minor,
				pens.ActiveCursor, pens.InactiveCursor, plot.DataCurves.OutOfBoundsPen, plot.ToleranceCurves.InconsistentPen })
			{
				pen.Style = LineStyle.Dash3;
				pen.Color = Color.Maroon;
				pen.Width = 3;
				pen.WidthSizingFactor = 500;
			}
			// The lists are cleared first, so the saved skin holds exactly these entries. The
			// target's count of 2 below checks that loading replaces its list rather than
			// appending to it.
			plot.DataCurves.PenStyles.Clear();
			plot.DataCurves.PenStyles.Add(Color.Navy, LineStyle.Dot2, 2);
			plot.DataCurves.PenStyles.Add(Color.Coral, LineStyle.DashDot, 5);
			plot.ToleranceCurves.PenStyles.Clear();
			plot.ToleranceCurves.PenStyles.Add(Color.Gold, LineStyle.Dash, 4);
		}

		[Fact]
		public void LoadSkinBringsBackEverySettingSaveSkinWrote()
		{
			// fresh holds a default chart's skin. Comparing it with saved proves the changes
			// actually reach the file; without that, the equality of saved and again would prove
			// nothing.
			string saved = Path.GetTempFileName(), again = Path.GetTempFileName(), fresh = Path.GetTempFileName();
			var source = new DynaPlot();
			ChangeEverySkinSetting(source);
			source.SaveSkin(saved);

			var target = new DynaPlot();
			target.SaveSkin(fresh);
			target.LoadSkin(saved);
			target.SaveSkin(again);

			Assert.NotEqual(File.ReadAllBytes(fresh), File.ReadAllBytes(saved));
			// A byte-for-byte match means every setting written was read back into the same value.
			Assert.Equal(File.ReadAllBytes(saved), File.ReadAllBytes(again));
			Assert.Equal(BorderType.EtchedIn, target.Plot.Border.Type);
			Assert.Equal(2, target.DataCurves.PenStyles.Count);
			Assert.Equal(Color.Maroon.ToArgb(), target.Plot.Pens.InactiveCursor.Color.ToArgb());
		}

		[Fact]
		public void LoadSkinRefusesAFileWithoutTheSignatureAndLeavesTheChart()
		{
			string foreign = Path.GetTempFileName();
			using (var writer = new BinaryWriter(File.Create(foreign)))
			{
				// BinaryWriter writes the string with a length prefix, followed by a four-byte
				// int, so the file is well formed but foreign.
				writer.Write("some other file");
				writer.Write(1);
			}
			var plot = new DynaPlot();
			Color before = plot.Chart.Background.Color;

			var error = Assert.Throws<Exception>(() => plot.LoadSkin(foreign));

			Assert.Equal(ErrorCode.BadFileFormat, error.ErrorCode);
			Assert.Equal(before, plot.Chart.Background.Color);
			// Saving and then loading again on the same chart must succeed, showing that the
			// refused load left the chart usable.
			plot.SaveSkin(foreign);
			plot.LoadSkin(foreign);
		}
	}
}
