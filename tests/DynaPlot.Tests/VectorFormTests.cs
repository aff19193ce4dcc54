/*
 * Exercises a sample form that shows a hundred vector markers. The form is shown and its pending
 * messages are pumped. A pointer move is then fed in by calling the protected Control.OnMouseMove
 * through reflection. For each marker, the test checks that the arrow points from the marker
 * toward the pointer and that its length is 1 / (distance + 1). It also checks that the direction
 * combo and the tangent checkbox set every marker's Direction and Tangent.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace DynaPlot.Tests
{
	// 023_Vector: a field of a hundred vector markers that turn toward the mouse pointer.
	public class VectorFormTests
	{
		static global::Vector.Form1 ShowForm()
		{
			var form = new global::Vector.Form1();
			form.Show();
			// Runs the messages queued by Show, so the form has finished loading before the test
			// reads its markers.
			for (int i = 0; i < 20; i++)
				Application.DoEvents();
			return form;
		}

		static void MoveMouse(Control control, int x, int y)
		{
			// OnMouseMove is protected, so reflection is the way to raise the plot's mouse-move
			// handling without a real pointer.
			typeof(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic | BindingFlags.Instance)
				.Invoke(control, new object[] { new MouseEventArgs(MouseButtons.None, 0, x, y, 0) });
		}

		[Fact]
		public void EveryArrowTurnsTowardThePointerAndShortensWithItsDistance()
		{
			using (var form = ShowForm())
			{
				DynaPlot plot = form.DynaPlot1;
				Assert.Equal(100, plot.Markers.Count);
				int x = plot.Axes.XAxis.PixelCoordinate(7.1), y = plot.Axes.YAxis.PixelCoordinate(5.2);
				MoveMouse(plot, x, y);
				// The pointer is read back from pixels, because rounding to a pixel moves it
				// slightly off (7.1, 5.2).
				double mouseX = plot.Axes.XAxis.PhysicalCoordinate(x), mouseY = plot.Axes.YAxis.PhysicalCoordinate(y);
				for (int i = 0; i < plot.Markers.Count; i++)
				{
					Marker m = plot.Markers[i];
					double dx = mouseX - m.PositionX, dy = mouseY - m.PositionY;
					double distance = Math.Sqrt(dx * dx + dy * dy);
					Assert.Equal(dx / distance, Math.Cos(m.Vector.Angle), 6);
					Assert.Equal(dy / distance, Math.Sin(m.Vector.Angle), 6);
					// For a marker 3 units from the pointer, the expected length is 1 / 4 = 0.25.
					Assert.Equal(1 / (distance + 1), m.Vector.Length, 6);
				}
			}
		}

		[Fact]
		public void DirectionComboAndTangentCheckboxSetHowEveryArrowPoints()
		{
			using (var form = ShowForm())
			{
				DynaPlot plot = form.DynaPlot1;
				// Index 2 of the combo sets every arrow to point In; index 0 sets None.
				form.ComboDirection.SelectedIndex = 2;
				for (int i = 0; i < plot.Markers.Count; i++)
					Assert.Equal(VectorDirection.In, plot.Markers[i].Vector.Direction);
				form.ComboDirection.SelectedIndex = 0;
				form.CheckTangent.CheckState = CheckState.Checked;
				for (int i = 0; i < plot.Markers.Count; i++)
				{
					Assert.Equal(VectorDirection.None, plot.Markers[i].Vector.Direction);
					Assert.True(plot.Markers[i].Vector.Tangent);
				}
			}
		}
	}
}
