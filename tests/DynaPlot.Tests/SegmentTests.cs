using System.Drawing;
using DataSeries;
using Xunit;

namespace DynaPlot.Tests
{
	public class SegmentTests
	{
		// Six points at x 1..6 (y 10, 20, ... 60) in two segments of two points each of the given kind;
		// the rest follows the curve's own pen.
		static Curve Segmented(DynaPlot chart, TransitionControl kind)
		{
			Curve curve = chart.DataCurves.AddParametric("c", 1, 1, new double[] { 10, 20, 30, 40, 50, 60 }).Curve;
			curve.Segments.Add(Color.Red, 2, kind, 2.5, 35);
			curve.Segments.Add(Color.Blue, 2, kind, 4.5, 15);
			return curve;
		}

		static string Tracks(Curve curve)
		{
			var text = new System.Text.StringBuilder();
			for (int i = 0; i < curve.pointSet.Count; i++)
			{
				CurveSettings t = curve.pointSet[i];
				text.AppendFormat("{0}@{1};{2} ", t.Index, t.Minimum, t.Maximum);
			}
			return text.ToString().Trim();
		}

		[Fact]
		public void EachTransitionKindPlacesTheJoinOfItsSegment()
		{
			var chart = new DynaPlot();
			// Last point: the segment's own last point; halfway: midway to the next segment's first point,
			// on a log axis the geometric mean; explicit: the point given with the segment.
			Assert.Equal("2@2;20 2@4;40 2@5;50", Tracks(Segmented(chart, TransitionControl.LastPoint)));
			Assert.Equal("2@2.5;25 2@4.5;45 2@5;50", Tracks(Segmented(chart, TransitionControl.HalfwayPoint)));
			Assert.Equal("2@2.5;35 2@4.5;15 2@5;50", Tracks(Segmented(chart, TransitionControl.ExplicitPoint)));
			// Switching the axis to log moves the halfway join to the geometric mean.
			Curve halfway = chart.DataCurves[1].Curve;
			chart.Axes.XAxis.From = 0.5;
			chart.Axes.XAxis.ScaleType = ScaleType.Log;
			Assert.Equal(System.Math.Sqrt(6), halfway.pointSet[0].Minimum, 12);
		}

		[Fact]
		public void SegmentsWithoutPointsGiveNoTrackAndTheRestTakesWhatIsLeft()
		{
			var chart = new DynaPlot();
			Curve curve = chart.DataCurves.AddParametric("c", 1, 1, new double[] { 10, 20, 30, 40, 50, 60 }).Curve;
			curve.Segments.Add(Color.Red, 3, TransitionControl.LastPoint, 0, 0);
			curve.Segments.Add(Color.Green, 0, TransitionControl.LastPoint, 0, 0);
			curve.Segments.Add(Color.Blue, -1, TransitionControl.LastPoint, 0, 0);
			curve.Segments.Add(Color.Yellow, 2, TransitionControl.LastPoint, 0, 0);
			Assert.Equal("3@3;30 3@6;60", Tracks(curve));
			Assert.Equal(Color.Blue, curve.pointSet[1].Color);
		}

		[Fact]
		public void AChangeToASegmentAfterAddRebuildsTheTracks()
		{
			var chart = new DynaPlot();
			Curve curve = Segmented(chart, TransitionControl.LastPoint);
			Segment first = curve.Segments[0];
			first.Color = Color.Lime;
			Assert.Equal(Color.Lime, curve.pointSet[0].Color);
			first.Style = LineStyle.Invisible;
			Assert.Equal(LineStyle.Invisible, curve.pointSet[0].Style);
			first.TransitionControl = TransitionControl.ExplicitPoint;
			first.TransitionPointX = 2.25;
			first.TransitionPointY = 22;
			Assert.Equal("2@2.25;22 2@4;40 2@5;50", Tracks(curve));

			curve.Segments.Remove(0);
			Assert.Equal("2@2;20 4@3;30", Tracks(curve));
			Assert.Equal(Color.Blue, curve.pointSet[0].Color);
			curve.Segments.RemoveAll();
			Assert.Equal(0, curve.pointSet.Count);
		}
	}
}
