/*
 * Each test builds a real shown form whose chart holds two parabolas offset by 0.2 in X, switches
 * the cursors on, and drives them through the chart's action functions or the Cursors properties.
 * It then checks positions, lock state and the events raised. Pump keeps the message loop running
 * so that queued work, such as the delta-text request, has happened before the assertions.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Xunit;

namespace DynaPlot.Tests
{
	public class CursorTests
	{
		/// <summary>
		/// Runs Application.DoEvents for a fixed time, sleeping 5 ms between passes; it waits for a
		/// time, not for a condition.
		/// </summary>
		static void Pump(int milliseconds = 200)
		{
			DateTime until = DateTime.Now.AddMilliseconds(milliseconds);
			while (DateTime.Now < until)
			{
				Application.DoEvents();
				System.Threading.Thread.Sleep(5);
			}
		}

		// A shown form with one chart, X 0..9, Y 0..100, curve "a" at x = 0..9 (y = x*x) and
		// curve "b" at x = 0.2..9.2.
		static Form ChartForm(out DynaPlot chart)
		{
			var form = new Form { Width = 500, Height = 400 };
			chart = new DynaPlot { Dock = DockStyle.Fill };
			form.Controls.Add(chart);
			var y = new double[10];
			for (int i = 0; i < 10; i++)
				y[i] = i * i;
			chart.DataCurves.AddParametric("a", 0, 1, y, -1);
			chart.DataCurves.AddParametric("b", 0.2, 1, y, -1);
			chart.Axes.XAxis.From = 0;
			chart.Axes.XAxis.To = 9;
			chart.Axes.YAxis.From = 0;
			chart.Axes.YAxis.To = 100;
			form.Show();
			Pump();
			return form;
		}

		[Fact]
		public void EnableShowsACursorOnTheCurveAndReportsOnlyChangesAlsoToLinkedCharts()
		{
			using (Form form = ChartForm(out DynaPlot chart))
			using (var other = new DynaPlot())
			{
				form.Controls.Add(other);
				chart.Axes.XAxis.Synchronize(other.Axes.XAxis, true);
				var modes = new List<bool>();
				chart.CursorModeChanged += (s, e) => modes.Add(e.State);

				// With X at 0..9, a third of X is 3, and the point of curve "a" at x = 3 has y = 3
				// * 3 = 9.
				chart.Cursors.Enable.State = true;
				// The first cursor sits on the point of the first curve nearest to a third of X.
				Assert.Equal(3.0, chart.Cursors.PositionX);
				Assert.Equal(9.0, chart.Cursors.PositionY);
				// The X axes were synchronized above, so enabling the cursors here also enables
				// them on the linked chart.
				Assert.True(other.Cursors.Enable.State);
				// Setting the same state again must not raise CursorModeChanged a second time, so
				// modes keeps a single entry.
				chart.Cursors.Enable.State = true;
				Assert.Equal(new[] { true }, modes);

				// CursorOnOff switches the cursors off, raises false, puts the position back to 0
				// and turns the linked chart's cursors off too.
				chart.Action.CallActionFunction(ActionType.CursorOnOff);
				Assert.Equal(new[] { true, false }, modes);
				Assert.Equal(0.0, chart.Cursors.PositionX);
				Assert.False(other.Cursors.Enable.State);
			}
		}

		[Fact]
		public void LockedCursorKeepsItsIndexAcrossCurvesAndFindsTheNearestPointOnMoves()
		{
			using (ChartForm(out DynaPlot chart))
			{
				var moves = new List<double>();
				chart.CursorMoved += (s, e) => moves.Add(e.X);
				chart.Cursors.Enable.State = true;

				// The lock keeps index 3, which on curve "b" is x = 0.2 + 3 = 3.2; it is compared
				// to 9 places because that sum is not exact in binary.
				chart.Cursors.LockCurve = 1;
				Assert.Equal(3.2, chart.Cursors.PositionX, 9);
				Assert.Equal(3, chart.Cursors.LockIndex);
				// Up goes to the next curve (wrapping round) and its point nearest the cursor.
				chart.Action.CallActionFunction(ActionType.ScrollCursorUp);
				Assert.Equal(0, chart.Cursors.LockCurve);
				Assert.Equal(3.0, chart.Cursors.PositionX);
				// This snaps to the nearest point on curve "a": 7 is 0.4 away and 6 is 0.6 away,
				// so x becomes 7.
				chart.Cursors.Move(6.6, 0);
				Assert.Equal(7.0, chart.Cursors.PositionX);
				// Only the lock change and the scroll add entries; enabling the cursors and Move
				// add none.
				Assert.Equal(new[] { 3.2, 3.0 }, moves.ToArray(), new ToleranceComparer());
			}
		}

		[Fact]
		public void LockedIndexIsHeldToTheCurveAndMinusOneReleasesTheLock()
		{
			using (ChartForm(out DynaPlot chart))
			{
				chart.Cursors.Enable.State = true;
				// Index 99 is held to the last index, 9, whose point has y = 81.
				chart.Cursors.LockIndex = 99;
				Assert.Equal(9, chart.Cursors.LockIndex);
				Assert.Equal(81.0, chart.Cursors.PositionY);
				// The cursor is already at the last index, so scrolling right leaves it at x = 9.
				chart.Action.CallActionFunction(ActionType.ScrollCursorRight);
				Assert.Equal(9.0, chart.Cursors.PositionX);
				chart.Cursors.LockIndex = -1;
				Assert.Equal(-1, chart.Cursors.LockIndex);
				Assert.Equal(9.0, chart.Cursors.PositionX);
				// A curve number past the last curve means the last curve.
				chart.Cursors.LockCurve = 7;
				// On curve "b", index 2 sits at x = 0.2 + 2 = 2.2.
				chart.Cursors.LockIndex = 2;
				Assert.Equal(1, chart.Cursors.LockCurve);
				Assert.Equal(2.2, chart.Cursors.PositionX, 9);
				// A second cursor shown beside a released one has no curve: the arrows leave it.
				chart.Cursors.LockCurve = -1;
				chart.Action.CallActionFunction(ActionType.ToggleCursors);
				double x = chart.Cursors.PositionX;
				chart.Action.CallActionFunction(ActionType.ScrollCursorRight);
				Assert.Equal(x, chart.Cursors.PositionX);
			}
		}

		[Fact]
		public void TabShowsTheSecondCursorThenSwitchesAndTheDeltaTextGetsBothCursors()
		{
			using (ChartForm(out DynaPlot chart))
			{
				var moves = new List<double>();
				int toggles = 0;
				NeedCursorDeltaTextEventArgs delta = null;
				chart.CursorMoved += (s, e) => moves.Add(e.X);
				chart.CursorToggled += (s, e) => toggles++;
				chart.NeedCursorDeltaText += (s, e) => delta = e;
				chart.Cursors.Enable.State = true;

				// The second cursor appears at two thirds of X, which is x = 6 on curve "a" with y
				// = 36.
				chart.Action.CallActionFunction(ActionType.ToggleCursors);
				Assert.Equal(1, chart.Cursors.ActiveCursorIndex);
				Assert.Equal(6.0, chart.Cursors.PositionX);
				chart.Action.CallActionFunction(ActionType.ToggleCursors);
				Assert.Equal(0, chart.Cursors.ActiveCursorIndex);
				Assert.Equal(new[] { 6.0, 3.0 }, moves);
				Assert.Equal(2, toggles);
				// delta is read only after the loop is pumped, so the request is expected from
				// queued work and not from the toggle calls themselves.
				Pump();
				Assert.Equal(3.0, delta.X0);
				Assert.Equal(6.0, delta.X1);
				Assert.Equal(36.0, delta.Y1);

				chart.Cursors.ActiveCursorIndex = 1;
				Assert.Equal(6.0, chart.Cursors.PositionX);
				// An index past the second cursor is held to 1.
				chart.Cursors.ActiveCursorIndex = 2;
				Assert.Equal(1, chart.Cursors.ActiveCursorIndex);
			}
		}

		[Fact]
		public void CursorsOnCurvesWithoutPointsFloatAndCanBeMoved()
		{
			using (var form = new Form())
			{
				var chart = new DynaPlot { Dock = DockStyle.Fill };
				form.Controls.Add(chart);
				chart.DataCurves.AddParametric("empty", 0, 1, new double[0], -1);
				form.Show();
				chart.Cursors.Enable.State = true;
				// The curve has no points, so the cursor stays unlocked (-1) and floats.
				Assert.Equal(-1, chart.Cursors.LockCurve);
				chart.Action.CallActionFunction(ActionType.ToggleCursors);
				chart.Cursors.Move(4, 5);
				Assert.Equal(4.0, chart.Cursors.PositionX);
			}
		}

		class ToleranceComparer : IEqualityComparer<double>
		{
			public bool Equals(double a, double b) { return Math.Abs(a - b) < 1e-9; }
			/// <summary>
			/// Every value hashes alike, so the tolerant Equals alone decides whether two values
			/// match.
			/// </summary>
			public int GetHashCode(double d) { return 0; }
		}
	}
}
