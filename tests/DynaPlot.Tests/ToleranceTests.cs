using System.Drawing;
using System.Windows.Forms;
using DataSeries;
using Xunit;

namespace DynaPlot.Tests
{
	public class ToleranceTests
	{
		static readonly double[] X = { 0, 1, 2, 3, 4, 5, 6, 7, 8, 9 };

		static int[] Counts(TrackCollection tracks)
		{
			var counts = new int[tracks.Count];
			for (int i = 0; i < tracks.Count; i++)
				counts[i] = tracks[i].Index;
			return counts;
		}

		static string Show(bool verdict, int[] counts)
		{
			return verdict + " " + string.Join(",", counts);
		}

		// The verdict and the tracks of a data curve tested against one limit curve of the given type.
		static string Test(ToleranceType type, double[] limitX, double[] limitY, double[] y)
		{
			var chart = new DynaPlot();
			chart.ToleranceCurves.Add("limit", limitX, limitY, -1, type, true, false);
			DataCurve curve = chart.DataCurves.Add("data", X, y, -1, true);
			return Show(curve.Verdict, Counts(curve.Curve.pointSet));
		}

		[Fact]
		public void VerticalDistanceComparesParallelSegmentsAtOneXAndIsLargeWithNoCommonX()
		{
			var chart = new DynaPlot();
			Curve a = chart.DataCurves.Add("a", new double[] { 0, 10 }, new double[] { 0, 10 }, -1, true).Curve;
			Curve b = chart.DataCurves.Add("b", new double[] { 5, 15 }, new double[] { 0, 10 }, -1, true).Curve;
			Curve c = chart.DataCurves.Add("c", new double[] { 20, 30 }, new double[] { 0, 10 }, -1, true).Curve;
			Assert.Equal(5.0, a.VerticalDistanceTo(b), 9);
			Assert.Equal(1e6, a.VerticalDistanceTo(c));
		}

		[Fact]
		public void AnUpperLimitFailsACurveThatCrossesItOrStartsAboveIt()
		{
			double[] lx = { 0, 9 }, ly = { 5, 5 };
			Assert.Equal("True ", Test(ToleranceType.Upper, lx, ly, new double[] { 1, 2, 3, 4, 3, 2, 1, 0, 1, 2 }));
			// Above between points 3 and 6: in for 3 points, out for 3, in for the last 4.
			Assert.Equal("False 3,3,4", Test(ToleranceType.Upper, lx, ly, new double[] { 1, 2, 4, 6, 7, 6, 4, 1, 1, 2 }));
			// Wholly above: an empty in-tolerance track, then all ten points out.
			Assert.Equal("False 0,10", Test(ToleranceType.Upper, lx, ly, new double[] { 6, 6, 7, 8, 9, 9, 8, 7, 6, 6 }));
		}

		[Fact]
		public void ALowerLimitFailsACurveThatDipsBelowIt()
		{
			double[] lx = { 0, 9 }, ly = { 0, 0 };
			Assert.Equal("True ", Test(ToleranceType.Lower, lx, ly, new double[] { 1, 2, 3, 4, 3, 2, 1, 1, 1, 2 }));
			Assert.Equal("False 7,2,1", Test(ToleranceType.Lower, lx, ly, new double[] { 1, 2, 3, 4, 3, 2, 1, -1, -2, 2 }));
		}

		[Fact]
		public void AnOuterLimitKeepsTheCurveInsideItAndAnInnerLimitKeepsItOut()
		{
			// A closed square from (2.5, 2) to (6.5, 8), its last point repeating the first.
			double[] sx = { 2.5, 6.5, 6.5, 2.5, 2.5 }, sy = { 2, 2, 8, 8, 2 };
			double[] insideX = { 3, 4, 5, 6 }, insideY = { 3, 7, 3, 7 };
			var chart = new DynaPlot();
			ToleranceCurve outer = chart.ToleranceCurves.Add("outer", sx, sy, -1, ToleranceType.Outer, true, false);
			DataCurve inside = chart.DataCurves.Add("inside", insideX, insideY, -1, false);
			DataCurve crossing = chart.DataCurves.Add("crossing", X, new double[] { 5, 5, 5, 5, 5, 5, 5, 5, 5, 5 }, -1, false);
			Assert.True(inside.Verdict);
			Assert.False(crossing.Verdict);
			// Starts outside the square: an empty track in tolerance, out up to x 2.5, in up to x 6.5, out again.
			Assert.Equal(new[] { 0, 3, 4, 3 }, Counts(crossing.Curve.pointSet));

			outer.Type = ToleranceType.Inner;
			chart.DataCurves.RemoveAt(0);
			Assert.False(crossing.Verdict);
			Assert.Equal(new[] { 3, 4, 3 }, Counts(crossing.Curve.pointSet));
			DataCurve within = chart.DataCurves.Add("inside", insideX, insideY, -1, false);
			Assert.False(within.Verdict);
			DataCurve beside = chart.DataCurves.Add("beside", new double[] { 0, 1, 0 }, new double[] { 0, 9, 9 }, -1, false);
			Assert.True(beside.Verdict);
		}

		[Fact]
		public void TracksAgainstAnUpperAndALowerLimitAreMergedAlongTheCurve()
		{
			var chart = new DynaPlot();
			chart.ToleranceCurves.Add("upper", new double[] { 0, 9 }, new double[] { 5, 5 }, -1, ToleranceType.Upper, true, true);
			chart.ToleranceCurves.Add("lower", new double[] { 0, 9 }, new double[] { 0, 0 }, -1, ToleranceType.Lower, true, true);
			// Above the upper limit at points 2..3, below the lower one at points 6..7.
			DataCurve curve = chart.DataCurves.Add("data", X, new double[] { 1, 2, 6, 6, 2, 1, -1, -1, 2, 2 }, -1, true);
			Assert.False(curve.Verdict);
			TrackCollection tracks = curve.Curve.pointSet;
			Assert.Equal(new[] { 2, 2, 2, 2, 2 }, Counts(tracks));
			// Each track ends at the crossing that closes it: into the upper limit at x 1.75, out at 3.25.
			Assert.Equal((1.75, 5.0), (tracks[0].Minimum, tracks[0].Maximum));
			Assert.Equal((3.25, 5.0), (tracks[1].Minimum, tracks[1].Maximum));
			Assert.Equal((5.5, 0.0), (tracks[2].Minimum, tracks[2].Maximum));

			// Shifted down by 1.5 the lower limit lies below the curve, and only the upper one is crossed.
			chart.ToleranceCurves.ShiftVertically(-1.5);
			Assert.Equal(new[] { 2, 2, 6 }, Counts(curve.Curve.pointSet));
		}

		[Fact]
		public void ADegenerateLimitEdgeIsNoCrossingAndAOnePointLimitIsRefused()
		{
			// The limit repeats its middle point, so one of its edges is a single point.
			double[] lx = { 0, 4, 4, 9 }, ly = { 5, 5, 5, 5 };
			Assert.Equal("True ", Test(ToleranceType.Upper, lx, ly, new double[] { 1, 2, 3, 4, 4.5, 4, 3, 2, 1, 0 }));
			// A curve whose own points repeat at the crossing is split once on the way up and once down.
			Assert.Equal("False 4,3,3", Test(ToleranceType.Upper, lx, ly, new double[] { 1, 2, 3, 4, 6, 6, 6, 4, 4, 0 }));

			var chart = new DynaPlot();
			var error = Assert.Throws<Exception>(() => chart.ToleranceCurves.Add("one point", new double[] { 1 }, new double[] { 1 }, -1, ToleranceType.Upper, true, true));
			Assert.Equal(Exception.ErrorMessage(ErrorCode.AtLeastTwoPoints), error.Message);
		}
	
		[Fact]
		public void APartOutOfToleranceBetweenTwoPointsIsDrawnWithTheOutOfBoundsPenAndTheLineGoesOn()
		{
			using (var form = new Form())
			{
				var chart = new DynaPlot { Size = new Size(400, 300) };
				form.Controls.Add(chart);
				chart.Axes.XAxis.From = chart.Axes.YAxis.From = 0;
				chart.Axes.XAxis.To = 9;
				chart.Axes.YAxis.To = 10;
				// The limit dips to 3 between x 4.4 and 4.6, so the flat curve at 5 crosses it twice between its
				// points 4 and 5: an empty out-of-tolerance track lies between the two crossings.
				ToleranceCurve limit = chart.ToleranceCurves.Add("limit", new double[] { 0, 4.4, 4.5, 4.6, 9 }, new double[] { 8, 8, 3, 8, 8 }, -1, ToleranceType.Upper, true, true);
				limit.Decoration = false;
				limit.Curve.PenStyle.Color = Color.Blue;
				DataCurve curve = chart.DataCurves.Add("flat", X, new double[] { 5, 5, 5, 5, 5, 5, 5, 5, 5, 5 }, -1, true);
				Assert.Equal(new[] { 5, 0, 5 }, Counts(curve.Curve.pointSet));
				var frame = new Bitmap(chart.Width, chart.Height);
				using (Graphics g = Graphics.FromImage(frame))
					chart.Print(g);
				int y = chart.Axes.YAxis.PixelCoordinate(5);
				Assert.Equal(chart.DataCurves.OutOfBoundsPen.Color.ToArgb(), frame.GetPixel(chart.Axes.XAxis.PixelCoordinate(4.5), y).ToArgb());
				Assert.Equal(curve.Curve.PenStyle.Color.ToArgb(), frame.GetPixel(chart.Axes.XAxis.PixelCoordinate(4.8), y).ToArgb());
			}
		}
	}
}
