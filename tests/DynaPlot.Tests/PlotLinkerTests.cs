/*
 * Checks axis synchronisation between charts. Linking an axis makes a scroll on one axis carry
 * over to the axes linked with it, and unlinking removes just that one pair. A freed link slot is
 * reused by the next link. Linked X axes also make two charts on a form line up their plot edges
 * even when their Y numbers differ in width.
 */
using System.Windows.Forms;
using Xunit;

namespace DynaPlot.Tests
{
	public class PlotLinkerTests
	{
		[Fact]
		public void AnUnlinkedAxisStopsFollowingAndItsSlotIsReusedByTheNextLink()
		{
			DynaPlot a = new DynaPlot(), b = new DynaPlot(), c = new DynaPlot();
			a.Axes.XAxis.Synchronize(b.Axes.XAxis, true);
			a.Axes.XAxis.Synchronize(c.Axes.XAxis, true);
			// Records the link slot of b's axis, to compare it with the slot the axis gets when
			// linked again.
			int slot = b.Axes.XAxis.LinkIndex;
			a.Axes.XAxis.Synchronize(b.Axes.XAxis, false);
			Assert.Null(b.Axes.XAxis.Link);
			double from = b.Axes.XAxis.From;
			// After b is unlinked, scrolling c must leave b alone but still move a, so the a-c
			// link has survived.
			c.Axes.XAxis.Scroll(3);
			Assert.Equal(from, b.Axes.XAxis.From);
			Assert.Equal(c.Axes.XAxis.From, a.Axes.XAxis.From);

			a.Axes.XAxis.Synchronize(b.Axes.XAxis, true);
			// Relinking b must reuse the slot freed by the unlink.
			Assert.Equal(slot, b.Axes.XAxis.LinkIndex);
			c.Axes.XAxis.Scroll(3);
			Assert.Equal(c.Axes.XAxis.From, b.Axes.XAxis.From);
			Assert.Equal(c.Axes.XAxis.To, b.Axes.XAxis.To);
		}

		[Fact]
		public void UnlinkingOneOfTwoLinkedAxesOfAChartLeavesTheOtherLinked()
		{
			DynaPlot a = new DynaPlot(), b = new DynaPlot();
			// a's Y1 axis is linked to both of b's Y axes. Unlinking one pair must leave the other
			// pair working.
			a.Axes.Y1Axis.Synchronize(b.Axes.YAxis, true);
			a.Axes.Y1Axis.Synchronize(b.Axes.Y1Axis, true);
			a.Axes.Y1Axis.Synchronize(b.Axes.Y1Axis, false);
			double from = b.Axes.Y1Axis.From;
			a.Axes.Y1Axis.Scroll(3);
			Assert.Equal(a.Axes.Y1Axis.From, b.Axes.YAxis.From);
			Assert.Equal(from, b.Axes.Y1Axis.From);
		}

		[Fact]
		public void ChartsWithLinkedXAxesLineUpTheirPlotsWhateverTheWidthOfTheirYNumbers()
		{
			using (var form = new Form { ClientSize = new System.Drawing.Size(400, 400) })
			{
				DynaPlot narrow = new DynaPlot { Bounds = new System.Drawing.Rectangle(0, 0, 400, 200) };
				DynaPlot wide = new DynaPlot { Bounds = new System.Drawing.Rectangle(0, 200, 400, 200) };
				// Y labels up to 100000 are wider than the default numbers, so this chart's left
				// plot edge starts further right until the X axes are linked.
				wide.Axes.YAxis.From = -100000;
				wide.Axes.YAxis.To = 100000;
				form.Controls.Add(narrow);
				form.Controls.Add(wide);
				form.Show();
				// Repeated DoEvents lets the form's layout and paint messages run before the edges
				// are compared.
				for (int i = 0; i < 20; i++)
					Application.DoEvents();
				Assert.NotEqual(narrow.Chart.InnerBoundary(Edge.Left), wide.Chart.InnerBoundary(Edge.Left));

				narrow.Axes.XAxis.Synchronize(wide.Axes.XAxis, true);
				for (int i = 0; i < 20; i++)
					Application.DoEvents();
				Assert.Equal(narrow.Chart.InnerBoundary(Edge.Left), wide.Chart.InnerBoundary(Edge.Left));
				Assert.Equal(narrow.Chart.InnerBoundary(Edge.Right), wide.Chart.InnerBoundary(Edge.Right));

				// Unlinking and relinking, then forcing repaints, must restore the alignment.
				narrow.Axes.XAxis.Synchronize(wide.Axes.XAxis, false);
				narrow.Axes.XAxis.Synchronize(wide.Axes.XAxis, true);
				narrow.Refresh();
				wide.Refresh();
				for (int i = 0; i < 20; i++)
					Application.DoEvents();
				Assert.Equal(narrow.Chart.InnerBoundary(Edge.Left), wide.Chart.InnerBoundary(Edge.Left));
			}
		}
	}
}
