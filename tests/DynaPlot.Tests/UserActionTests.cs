using System.Collections.Generic;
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
			chart.ExecutedUserAction += (s, e) => seen.Add(e.Action);
			return seen;
		}

		static double[] Range(ChartControl chart, Axis y)
		{
			return new[] { chart.Axes.XAxis.From, chart.Axes.XAxis.To, y.From, y.To };
		}

		[Fact]
		public void EachModifierCombinationReachesItsAction()
		{
			var chart = new ChartControl();
			var seen = Record(chart);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Left);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Control | Keys.Shift | Keys.Up);
			chart.DispatchUserMessage(UIMessage.MOUSEWHEEL, Keys.LButton);
			chart.DispatchUserMessage(UIMessage.MOUSEWHEEL, Keys.Control | Keys.LButton);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Z);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Alt | Keys.Right);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Escape);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Y);
			Assert.Equal(new[] { ActionType.ScrollLeft, ActionType.ScrollUpBothAxes, ActionType.ScrollUp, ActionType.ScrollRight,
				ActionType.EnterKeyboardZoom, ActionType.IncreaseZoomRectangleWidth, ActionType.CancelKeyboardZoom, ActionType.ToggleYAxis }, seen.ToArray());
			Assert.Equal(1, chart.Axes.ActiveYAxis.Index);
			Assert.False(chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.Shift | Keys.T));
		}

		[Fact]
		public void AddAppendsToABindingSetReplacesItAndNaughtRemovesIt()
		{
			var chart = new ChartControl();
			var seen = Record(chart);
			chart.Action.AddActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.T, ActionType.ToggleShowLegend);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.T);
			chart.Action.SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.T, ActionType.CursorOnOff);
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.T);
			chart.Action.SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.T, ActionType.Naught);
			Assert.False(chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.T));
			Assert.Equal(new[] { ActionType.ZoomOut, ActionType.ToggleShowLegend, ActionType.CursorOnOff }, seen.ToArray());
		}

		[Fact]
		public void AnExecutingUserActionHandlerCancelsOrSubstitutesTheAction()
		{
			var chart = new ChartControl();
			var seen = Record(chart);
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
			Assert.True(chart.Axes.ZoomOut());
			Assert.Equal(new[] { 0.0, 10, -1, 1 }, Range(chart, chart.Axes.YAxis));
			Assert.True(chart.Axes.ZoomOut());
			Assert.Equal(new[] { -1.1, 21, -1.1, 1.1 }, Range(chart, chart.Axes.YAxis));
			Assert.False(chart.Axes.ZoomOut());
			chart.Axes.ZoomIn(0, -1, 10, 1);
			chart.Axes.XAxis.From = 1;
			Assert.False(chart.Axes.CanZoomOut());
		}

		[Fact]
		public void AutoScaleSetsEachAxisToTheExtentOfItsCurves()
		{
			var chart = new ChartControl();
			chart.DataCurves.Add("a", new[] { 1.0, 5, 3 }, new[] { -2.0, 4, 0 });
			chart.DataCurves.AddParametric("b", 10, 0.5, new[] { 7.0, 9, 8 }).Curve.YAxis = 1;
			chart.Axes.Y1Axis.AutoScale();
			Assert.Equal(new[] { -1.1, 21, 7, 9 }, Range(chart, chart.Axes.Y1Axis));
			chart.DispatchUserMessage(UIMessage.KEYDOWN, Keys.A);
			Assert.Equal(new[] { 1.0, 11, -2, 4 }, Range(chart, chart.Axes.YAxis));
		}
	}
}
