/*
 * Drives the chart's user actions through DispatchUserMessage and DispatchMouseMessage, then
 * checks the axis ranges and the actions reported by ExecutedUserAction. Key bindings can be
 * added, replaced or removed. An ExecutingUserAction handler may swap or cancel an action before
 * it runs. Zooming builds a history that ZoomOut unwinds. The pixel-based tests first show the
 * chart in a form with every axis set to 0..40, so that pixel and axis coordinates convert
 * consistently.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Xunit;
using ChartControl = DynaPlot.DynaPlot;

namespace DynaPlot.Tests
{
	public class UserActionTests
	{
		static List<ActionType> Record(ChartControl chart)
		{
			var seen = new List<ActionType>();
			// Appends each action after it has executed, so the list fills in dispatch order as
			// the test runs.
			chart.ExecutedUserAction += (s, e) => seen.Add(e.Action);
			return seen;
		}

		static double[] Range(ChartControl chart, Axis y)
		{
			// Gives the x range, then the range of the given y axis.
			return new[] { chart.Axes.XAxis.From, chart.Axes.XAxis.To, y.From, y.To };
		}

		[Fact]
		public void EachModifierCombinationReachesItsAction()
		{
			var chart = new ChartControl();
			var seen = Record(chart);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Left);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Shift | Keys.Up);
			// The wheel alone scrolls up, and with Control it scrolls right; the Keys value
			// carries the modifiers.
			chart.DispatchUserMessage(UIMessage.MOUSEWHEEL, Keys.LButton);
			chart.DispatchUserMessage(UIMessage.MOUSEWHEEL, Keys.Control | Keys.LButton);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Z);
			// Alt+Right widens the zoom rectangle because Z has just entered keyboard zoom; Escape
			// then leaves it.
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Alt | Keys.Right);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Escape);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Y);
			Assert.Equal(new[] { ActionType.ScrollLeft, ActionType.ScrollUpBothAxes, ActionType.ScrollUp, ActionType.ScrollRight,
				ActionType.EnterKeyboardZoom, ActionType.IncreaseZoomRectangleWidth, ActionType.CancelKeyboardZoom, ActionType.ToggleYAxis }, seen.ToArray());
			// ToggleYAxis has moved the active y axis from YAxis to Y1Axis.
			Assert.Equal(1, chart.Axes.ActiveYAxis.Index);
			// Shift+T has no binding, so the dispatch returns false.
			Assert.False(chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Shift | Keys.T));
		}

		[Fact]
		public void AddAppendsToABindingSetReplacesItAndNaughtRemovesIt()
		{
			var chart = new ChartControl();
			var seen = Record(chart);
			chart.Action.AddActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.T, ActionType.ToggleShowLegend);
			// Add appends to T's existing binding, so this dispatch reports ZoomOut and then
			// ToggleShowLegend.
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.T);
			chart.Action.SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.T, ActionType.CursorOnOff);
			// Set replaces the whole binding, so only CursorOnOff runs.
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.T);
			chart.Action.SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.T, ActionType.Naught);
			// Binding Naught removes the entry: nothing runs and no ExecutedUserAction is
			// reported.
			Assert.False(chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.T));
			Assert.Equal(new[] { ActionType.ZoomOut, ActionType.ToggleShowLegend, ActionType.CursorOnOff }, seen.ToArray());
		}

		[Fact]
		public void AnExecutingUserActionHandlerCancelsOrSubstitutesTheAction()
		{
			var chart = new ChartControl();
			var seen = Record(chart);
			// B's ToggleBitmapMode becomes ToggleShowLegend, and every other action becomes
			// Naught. The executed event still reports the Naught.
			chart.ExecutingUserAction += (s, e) => e.Action = e.Action == ActionType.ToggleBitmapMode ? ActionType.ToggleShowLegend : ActionType.Naught;
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.B);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.L);
			Assert.False(chart.Axes.BitmapMode.State);
			Assert.True(chart.Legend.Show.State);
			Assert.Equal(new[] { ActionType.ToggleShowLegend, ActionType.Naught }, seen.ToArray());
		}

		[Fact]
		public void ZoomOutStepsBackOneZoomAtATimeAndARangeSetByHandClearsTheHistory()
		{
			var chart = new ChartControl();
			chart.Axes.ZoomIn(0, -1, 10, 1);
			chart.Axes.ZoomIn(2, 0, 4, 0.5);
			Assert.Equal(new[] { 2, 4, 0, 0.5 }, Range(chart, chart.Axes.YAxis));
			// Each ZoomOut pops one zoom, so the first one returns to the first zoomed frame.
			Assert.True(chart.Axes.ZoomOut());
			Assert.Equal(new[] { 0.0, 10, -1, 1 }, Range(chart, chart.Axes.YAxis));
			Assert.True(chart.Axes.ZoomOut());
			// With the history empty, the axes are back at their starting range of -1.1 to 21.
			Assert.Equal(new[] { -1.1, 21, -1.1, 21 }, Range(chart, chart.Axes.YAxis));
			Assert.False(chart.Axes.ZoomOut());
			chart.Axes.ZoomIn(0, -1, 10, 1);
			// Setting a range by hand clears the zoom history.
			chart.Axes.XAxis.From = 1;
			Assert.False(chart.Axes.CanZoomOut());
		}

		[Fact]
		public void AutoScaleSetsEachAxisToTheExtentOfItsCurves()
		{
			var chart = new ChartControl();
			chart.DataCurves.Add("a", new[] { 1.0, 5, 3 }, new[] { -2.0, 4, 0 });
			chart.DataCurves.AddParametric("b", 10, 0.5, new[] { 7.0, 9, 8 }).Curve.YAxis = 1;
			// Only Y1Axis is scaled, to curve b's y extent of 7..9. The x axis keeps its old
			// range.
			chart.Axes.Y1Axis.AutoScale();
			Assert.Equal(new[] { -1.1, 21, 7, 9 }, Range(chart, chart.Axes.Y1Axis));
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.A);
			// The A key scales x over both curves: curve a runs from 1, and curve b runs from 10
			// in steps of 0.5 to 11. YAxis is scaled to curve a's y values alone, since curve b is
			// on Y1Axis.
			Assert.Equal(new[] { 1.0, 11, -2, 4 }, Range(chart, chart.Axes.YAxis));
		}
	

		static ChartControl Shown(Form form)
		{
			var chart = new ChartControl { Dock = DockStyle.Fill };
			form.ClientSize = new Size(600, 400);
			form.Controls.Add(chart);
			form.Show();
			chart.Axes.XAxis.From = 0;
			chart.Axes.XAxis.To = 40;
			chart.Axes.YAxis.From = chart.Axes.Y1Axis.From = 0;
			chart.Axes.YAxis.To = chart.Axes.Y1Axis.To = 40;
			// Paints the chart with these ranges before any test maps axis values to pixels.
			chart.Refresh();
			return chart;
		}

		static void Near(double[] expected, double[] actual)
		{
			for (int i = 0; i < expected.Length; i++)
				Assert.InRange(actual[i], expected[i] - 0.2, expected[i] + 0.2);
		}

		static void Drag(ChartControl chart, double x1, double y1, double x2, double y2, Keys modifiers)
		{
			var a = new Point(chart.Axes.XAxis.PixelCoordinate(x1), chart.Axes.YAxis.PixelCoordinate(y1));
			var b = new Point(chart.Axes.XAxis.PixelCoordinate(x2), chart.Axes.YAxis.PixelCoordinate(y2));
			// A press, a move with the left button held and a release form one drag. Both points
			// are mapped through YAxis.
			chart.DispatchMouseMessage(UIMessage.LBUTTONDOWN, a, modifiers);
			chart.DispatchMouseMessage(UIMessage.MOUSEMOVE, b, modifiers | Keys.LButton);
			chart.DispatchMouseMessage(UIMessage.LBUTTONUP, b, modifiers);
		}

		[Fact]
		public void ControlDragZoomsToTheFrameAndControlShiftDragZoomsBothYAxes()
		{
			using (var form = new Form())
			{
				var chart = Shown(form);
				Drag(chart, 10, 30, 20, 20, Keys.Control);
				// With Control alone, only the x axis and YAxis take the frame; Y1Axis stays at
				// 0..40.
				Near(new double[] { 10, 20, 20, 30, 0, 40 }, new[] { chart.Axes.XAxis.From, chart.Axes.XAxis.To,
					chart.Axes.YAxis.From, chart.Axes.YAxis.To, chart.Axes.Y1Axis.From, chart.Axes.Y1Axis.To });
				Assert.True(chart.Axes.ZoomOut());
				Drag(chart, 10, 30, 20, 20, Keys.Control | Keys.Shift);
				Near(new double[] { 10, 20, 20, 30, 20, 30 }, new[] { chart.Axes.XAxis.From, chart.Axes.XAxis.To,
					chart.Axes.YAxis.From, chart.Axes.YAxis.To, chart.Axes.Y1Axis.From, chart.Axes.Y1Axis.To });
				Assert.True(chart.Axes.ZoomOut());
				Assert.Equal(new double[] { 0, 40, 0, 40 }, Range(chart, chart.Axes.Y1Axis));
				// The single ZoomOut after the Control+Shift drag emptied the history, because the
				// first drag's zoom had already been undone.
				Assert.False(chart.Axes.CanZoomOut());
				// dragged up and to the left: the same frame, not mirrored axes
				Drag(chart, 20, 20, 10, 30, Keys.Control);
				Near(new double[] { 10, 20, 20, 30 }, new[] { chart.Axes.XAxis.From, chart.Axes.XAxis.To, chart.Axes.YAxis.From, chart.Axes.YAxis.To });
			}
		}

		[Fact]
		public void ControlArrowsScrollTheActiveAxisByAStepAndControlShiftBothYAxes()
		{
			using (var form = new Form())
			{
				var chart = Shown(form);
				chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Right);
				// One step shifts the range by a little under one unit and keeps its width of 40.
				Assert.InRange(chart.Axes.XAxis.From, 0.8, 1.0);
				Assert.Equal(40, chart.Axes.XAxis.To - chart.Axes.XAxis.From, 6);
				chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Home);
				// Control+Home shifts the x range back by about half its width.
				Assert.InRange(chart.Axes.XAxis.From, -20, -18);
				chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Up);
				Assert.InRange(chart.Axes.YAxis.From, 0.8, 1.0);
				// Control+Up scrolls only the active y axis, YAxis.
				Assert.Equal(0, chart.Axes.Y1Axis.From);
				chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Shift | Keys.Down);
				Assert.Equal(0, chart.Axes.YAxis.From, 6);
				// Control+Shift+Down scrolls both y axes down one step, bringing YAxis back to 0.
				Assert.InRange(chart.Axes.Y1Axis.From, -1.0, -0.8);
			}
		}

		[Fact]
		public void TheCopyKeyRendersTheChartAndToFileWritesIt()
		{
			using (var form = new Form())
			{
				var chart = Shown(form);
				// Mono's clipboard holds no images: this checks that the copy renders without error.
				Assert.True(chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.I));
				// A fresh GUID name keeps runs from colliding in the temp folder.
				string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".png");
				chart.ToFile(file, ChartControl.ImageFormat.Png);
				using (var image = Image.FromFile(file))
					Assert.Equal(chart.ClientSize, image.Size);
				File.Delete(file);
			}
		}
	}
}
