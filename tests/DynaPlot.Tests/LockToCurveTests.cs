/*
 * Runs the LockToCurve sample form and checks that its text boxes and the chart's cursor stay in
 * step. Loading draws three offset curves with the cursor locked to the first one. Typing a curve
 * or point index moves the cursor onto that point, and moving the cursor by chart action writes
 * both boxes back. Point i of a curve lies at x = i + 1, which the PositionX checks rely on.
 */
using System;
using System.Windows.Forms;
using Xunit;

namespace DynaPlot.Tests
{
	public class LockToCurveTests
	{
		/// <summary>
		/// Keeps processing window messages for a fixed time (300 ms by default) rather than once.
		/// It sleeps 5 ms between passes so the loop does not spin.
		/// </summary>
		static void Pump(int milliseconds = 300)
		{
			DateTime until = DateTime.Now.AddMilliseconds(milliseconds);
			while (DateTime.Now < until)
			{
				Application.DoEvents();
				System.Threading.Thread.Sleep(5);
			}
		}

		[Fact]
		public void LoadDrawsThreeOffsetCurvesWithTheCursorOnTheFirst()
		{
			using (var form = new LockToCurve.Form1())
			{
				form.Show();
				Pump();
				DataCurves curves = form.DynaPlot1.DataCurves;
				Assert.Equal(3, curves.Count);
				// The third curve has two points fewer than the others, which the clamping test
				// below depends on.
				Assert.Equal(new[] { 20, 20, 18 }, new[] { curves[0].Curve.Length, curves[1].Curve.Length, curves[2].Curve.Length });
				Assert.Equal(new[] { 5.0, 10.0, 15.0 }, new[] { curves[0].Curve.OffsetY, curves[1].Curve.OffsetY, curves[2].Curve.OffsetY });
				Assert.True(form.DynaPlot1.Cursors.Enable.State);
				Assert.Equal(0, form.DynaPlot1.Cursors.LockCurve);
				// Index 0 on curve 0, so the cursor sits at x 1.
				Assert.Equal(1.0, form.DynaPlot1.Cursors.PositionX);
			}
		}

		[Fact]
		public void TypingACurveOrAPointIndexLocksTheCursorThereWithinTheCurve()
		{
			using (var form = new LockToCurve.Form1())
			{
				form.Show();
				Pump();
				Curve c2 = form.DynaPlot1.DataCurves[2].Curve;
				form.CurveText.Text = "2";
				// PositionY includes the curve's OffsetY of 15, so the cursor sits on the drawn
				// point rather than on the raw data value.
				Assert.Equal(c2.YValue(0) + 15, form.DynaPlot1.Cursors.PositionY, 9);
				form.IndexText.Text = "7";
				// Point 7 lies at x 7 + 1 = 8.
				Assert.Equal(8.0, form.DynaPlot1.Cursors.PositionX);
				Assert.Equal(c2.YValue(7) + 15, form.DynaPlot1.Cursors.PositionY, 9);
				// c2 has 18 points: a larger index is held at the last one, and the box says so.
				form.IndexText.Text = "25";
				// The index 25 is held at the last point, 17, whose x is 18. The box is rewritten
				// to "17".
				Assert.Equal(18.0, form.DynaPlot1.Cursors.PositionX);
				Assert.Equal("17", form.IndexText.Text);
			}
		}

		[Fact]
		public void MovingTheCursorFillsTheCurveAndIndexBoxes()
		{
			using (var form = new LockToCurve.Form1())
			{
				form.Show();
				Pump();
				// Two steps right move from index 0 to index 2 (x 3.0). One step up moves to curve
				// 1 at the same index.
				form.DynaPlot1.Action.CallActionFunction(ActionType.ScrollCursorRight);
				form.DynaPlot1.Action.CallActionFunction(ActionType.ScrollCursorRight);
				form.DynaPlot1.Action.CallActionFunction(ActionType.ScrollCursorUp);
				Assert.Equal("1", form.CurveText.Text);
				Assert.Equal("2", form.IndexText.Text);
				Assert.Equal(3.0, form.DynaPlot1.Cursors.PositionX);
			}
		}
	}
}
