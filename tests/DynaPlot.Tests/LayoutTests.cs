/*
 * Exercises chart layout and annotation on a DynaPlot that is never shown. Each test sets axes,
 * labels, curves or the legend, then paints once into an off-screen bitmap through Print, so the
 * range checks, label generation and pixel mapping run as in a real paint. Errors found while
 * painting are read through ErrorEvent rather than caught as exceptions. The private label
 * placement step is reached by reflection. Date axes are given in days counted from
 * DateTime.MinValue, and tick positions are converted back the same way.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using DataSeries;
using Xunit;

namespace DynaPlot.Tests
{
	public class LayoutTests
	{
		// Paints the chart once into a bitmap, as Print does for a printer.
		private static void Paint(DynaPlot plot)
		{
			// The bitmap has the control's own size, so the pixel mapping read after painting
			// matches the control's width and height.
			using (var bitmap = new Bitmap(plot.Width, plot.Height))
			using (var g = Graphics.FromImage(bitmap))
				plot.Print(g);
		}

		private static DynaPlot NewPlot(int width = 600, int height = 400)
		{
			var plot = new DynaPlot();
			plot.Size = new Size(width, height);
			return plot;
		}

		/// <summary>
		/// The code starts as NoError and each ErrorEvent overwrites it. The result is therefore
		/// the last code raised during setup and painting, or NoError if none was raised.
		/// </summary>
		private static ErrorCode ErrorOf(Action<DynaPlot> setup)
		{
			var plot = NewPlot();
			ErrorCode code = ErrorCode.NoError;
			plot.ErrorEvent += (s, e) => code = e.Code;
			setup(plot);
			Paint(plot);
			return code;
		}

		/// <summary>
		/// Counts fractional days since DateTime.MinValue: one day is TicksPerDay ticks, so noon
		/// adds 0.5.
		/// </summary>
		private static double Days(DateTime t) => t.Ticks / (double)TimeSpan.TicksPerDay;

		[Fact]
		public void DrawPlotReportsTheFirstFailingRangeCheckWithItsMessage()
		{
			// a zero range is found before a bad date range, a log range with a non-positive end too
			Assert.Equal(ErrorCode.IllegalScaleValues, ErrorOf(p =>
			{
				// From equal to To gives a zero-width range.
				p.Axes.XAxis.From = 5; p.Axes.XAxis.To = 5;
				p.Axes.XAxis.Annotation = AnnotationType.DateTime;
			}));
			Assert.Equal(ErrorCode.IllegalScaleValues, ErrorOf(p =>
			{
				// A log axis starting at 0 is rejected because the log of 0 is undefined.
				p.Axes.XAxis.ScaleType = ScaleType.Log; p.Axes.XAxis.From = 0; p.Axes.XAxis.To = 10;
				p.Axes.YAxis.Annotation = AnnotationType.DateTime; p.Axes.YAxis.From = -5;
			}));
			// A date axis starting at -5 days lies before DateTime.MinValue, so no date can be
			// built for it.
			Assert.Equal(ErrorCode.IllegalTimeScaleValues, ErrorOf(p =>
			{
				p.Axes.YAxis.Annotation = AnnotationType.DateTime; p.Axes.YAxis.From = -5;
			}));
			Assert.Equal(ErrorCode.IllegalTimeScaleValues, ErrorOf(p =>
			{
				// 1e7 days is past DateTime.MaxValue, which is about 3.65 million days. This is
				// still a time-scale error even though From is valid.
				p.Axes.XAxis.Annotation = AnnotationType.DateTime; p.Axes.XAxis.From = 1; p.Axes.XAxis.To = 1e7;
			}));
			Assert.Equal(ErrorCode.NoError, ErrorOf(p => { }));
			// This Exception is the library's own type, not System.Exception, which has neither
			// ErrorMessage nor a constructor taking an ErrorCode.
			Assert.Equal("Illegal scale values", Exception.ErrorMessage(ErrorCode.IllegalScaleValues));
			Assert.Equal("Illegal time scale values", new Exception(ErrorCode.IllegalTimeScaleValues).Message);
		}

		[Fact]
		public void ADateXAxisLeavesALinearYAxisBelowZeroAsSet()
		{
			var plot = NewPlot();
			plot.Axes.YAxis.From = -10; plot.Axes.YAxis.To = -1;
			plot.Axes.XAxis.From = Days(new DateTime(2020, 1, 1)); plot.Axes.XAxis.To = Days(new DateTime(2020, 2, 1));
			plot.Axes.XAxis.Annotation = AnnotationType.DateTime;
			// Turning X into a date axis must not clamp or reset the Y axis's all-negative linear
			// range.
			Assert.Equal(-1.0, plot.Axes.YAxis.To);
		}

		[Fact]
		public void AutoAnnotationPutsFormattedLabelsOnRoundStepsEitherWay()
		{
			var plot = NewPlot();
			plot.Axes.XAxis.From = 0; plot.Axes.XAxis.To = 20;
			// A descending Y range, so the label step comes out negative and AssertRoundSteps has
			// to handle both directions.
			plot.Axes.YAxis.From = 1; plot.Axes.YAxis.To = 0;
			Paint(plot);
			AssertRoundSteps(plot.Axes.XAxis);
			AssertRoundSteps(plot.Axes.YAxis);

			// custom labels stay as the program set them
			plot.Axes.XAxis.Annotation = AnnotationType.Custom;
			plot.Axes.XAxis.Labels.Clear();
			plot.Axes.XAxis.Labels.Add("One", 3);
			Paint(plot);
			Assert.Equal("One", plot.Axes.XAxis.Labels[0].Text);
			Assert.Equal(1, plot.Axes.XAxis.Labels.Count);
		}

		// Whatever step the plot's size gives: the labels run from one end of the axis to the other by
		// a round step (1, 2 or 5 times a power of ten), each showing its tick with the decimals the step needs.
		private static void AssertRoundSteps(Axis axis)
		{
			var labels = axis.Labels.Cast<Label>().ToList();
			// power is the step's decade. A step of 0.05 gives power -2 and mantissa 5, and "F2"
			// gives two decimals. Rounding to 9 places absorbs floating error before the mantissa
			// is compared with 1, 2 and 5.
			double step = labels[1].Position - labels[0].Position, power = Math.Floor(Math.Log10(Math.Abs(step)));
			Assert.Contains(Math.Round(Math.Abs(step) / Math.Pow(10, power), 9), new[] { 1.0, 2, 5 });
			for (int i = 0; i < labels.Count; i++)
			{
				// Ticks are rebuilt from From with the measured step, so the first label must sit
				// exactly at From. A negative step walks down a descending axis.
				double tick = axis.From + i * step;
				Assert.Equal(tick, labels[i].Position, 9);
				Assert.Equal(tick.ToString("F" + (int)Math.Max(0, -power), System.Globalization.CultureInfo.InvariantCulture), labels[i].Text);
			}
			Assert.Equal(axis.To, labels.Last().Position, 9);
		}

		[Theory]
		[InlineData("2020-01-03T07:00", "2020-01-30T18:00", "day")]
		[InlineData("2020-01-15", "2020-11-15", "month")]
		[InlineData("2000-06-01", "2020-06-01", "year")]
		public void DateTicksFallOnWholeUnitsInsideTheRange(string from, string to, string unit)
		{
			var plot = NewPlot();
			plot.Axes.XAxis.Annotation = AnnotationType.DateTime;
			// The "d" format shows dates only, so tick times are checked by position, not by text.
			plot.Axes.XAxis.TimeFormat = "d";
			plot.Axes.XAxis.From = Days(DateTime.Parse(from));
			plot.Axes.XAxis.To = Days(DateTime.Parse(to));
			Paint(plot);
			var ticks = plot.Axes.XAxis.Labels.Cast<Label>()
				.Select(l => new DateTime((long)Math.Round(l.Position * TimeSpan.TicksPerDay))).ToList();
			// The range is wide enough to need several whole units but not so many that more than
			// twelve would fit.
			Assert.InRange(ticks.Count, 3, 12);
			foreach (var t in ticks)
			{
				Assert.InRange(t, DateTime.Parse(from), DateTime.Parse(to));
				Assert.Equal(TimeSpan.Zero, t.TimeOfDay);
				if (unit != "day") Assert.Equal(1, t.Day);
				if (unit == "year") Assert.Equal(1, t.Month);
			}
			Assert.Equal(ticks.OrderBy(t => t), ticks);
		}

		[Fact]
		public void LabelsSortByPositionAndPriorityLabelsArePlacedFirst()
		{
			var plot = NewPlot();
			var labels = plot.Axes.XAxis.Labels;
			plot.Axes.XAxis.Annotation = AnnotationType.Custom;
			plot.Axes.XAxis.From = 0; plot.Axes.XAxis.To = 15;
			labels.Clear();
			// Adds 121 labels from 15 down to 0 in reverse order. 0.125 is exact in binary, so f
			// reaches 0 exactly and the whole numbers (16 of them) are found exactly for Priority.
			for (double f = 15; f >= 0; f -= 0.125)
				labels.Add(f.ToString(System.Globalization.CultureInfo.InvariantCulture), f).Priority = f == Math.Floor(f);
			// Sorting must reorder by position regardless of the order in which the labels were
			// added.
			labels.Sort(SortingOrder.Ascending);
			Assert.Equal(0.0, labels[0].Position);
			Assert.Equal(15.0, labels[labels.Count - 1].Position);
			labels.Sort(SortingOrder.Descending);
			Assert.Equal(15.0, labels[0].Position);

			// a wide ordinary label just left of a priority label would take its place if placed first
			labels.Clear();
			// The wide label ends next to position 5. If it were placed first it would take the
			// space the priority label needs.
			labels.Add("wide ordinary label", 4.9);
			labels.Add("5", 5).Priority = true;
			Paint(plot);
			var placed = new ArrayList();
			// PlaceXLabels is private. It is called with a Graphics, the pixel span of the plot
			// width and a list that it fills with the indexes of the labels it places.
			var place = typeof(DynaPlot).GetMethod("PlaceXLabels", BindingFlags.Instance | BindingFlags.NonPublic);
			using (var bitmap = new Bitmap(10, 10))
			using (var g = Graphics.FromImage(bitmap))
				place.Invoke(plot, new object[] { g, new PixelRange(0, plot.Width), placed });
			var placedPositions = placed.Cast<int>().Select(i => labels[i].Position).ToList();
			// Only the priority label is placed; the overlapping ordinary label is dropped.
			Assert.Equal(new[] { 5.0 }, placedPositions);
		}

		[Fact]
		public void LabelAndPenStyleConvertersRoundTripThroughText()
		{
			var plot = NewPlot();
			var label = plot.Axes.XAxis.Labels.Add("Ten", 10.5);
			label.Gridline = GridLine.Major; label.TickMark = TickMark.Long; label.Priority = true;
			var converter = TypeDescriptor.GetConverter(typeof(Label));
			// The label is converted to an invariant string and back. Every field set above must
			// survive, including the fractional position.
			var back = (Label)converter.ConvertFromInvariantString(converter.ConvertToInvariantString(label));
			Assert.Equal(("Ten", 10.5, GridLine.Major, TickMark.Long, true),
				(back.Text, back.Position, back.Gridline, back.TickMark, back.Priority));

			var pen = new PenStyle(Color.FromArgb(1, 2, 3), LineStyle.Dash5, 3);
			var penConverter = TypeDescriptor.GetConverter(typeof(PenStyle));
			var penBack = (PenStyle)penConverter.ConvertFromInvariantString(penConverter.ConvertToInvariantString(pen));
			// Colours are compared as ARGB values, because a Color built from numbers and one
			// parsed from text can differ in name while drawing the same.
			Assert.Equal((Color.FromArgb(1, 2, 3).ToArgb(), LineStyle.Dash5, 3), (penBack.Color.ToArgb(), penBack.Style, penBack.Width));
		}

		[Fact]
		public void AxisCoordinatesMapEachYAxisOntoThePlotAndBack()
		{
			var plot = NewPlot();
			plot.Axes.YAxis.From = 0; plot.Axes.YAxis.To = 10;
			plot.Axes.Y1Axis.From = 0; plot.Axes.Y1Axis.To = 1000;
			Paint(plot);
			// Both Y axes span the same plot height, so each axis's top value maps to the same
			// pixel row. Pixel Y grows downward, so the value 0 lies below the value 10.
			Assert.Equal(plot.Axes.YAxis.PixelCoordinate(10), plot.Axes.Y1Axis.PixelCoordinate(1000));
			Assert.True(plot.Axes.YAxis.PixelCoordinate(0) > plot.Axes.YAxis.PixelCoordinate(10));
			int pixel = plot.Axes.Y1Axis.PixelCoordinate(500);
			// Going from pixel back to value loses up to a pixel's worth of value. On 0..1000 over
			// a few hundred pixels that is a few units, hence the ±10 band.
			Assert.InRange(plot.Axes.Y1Axis.PhysicalCoordinate(pixel), 490, 510);
			Assert.InRange(plot.Axes.XAxis.PhysicalCoordinate(plot.Axes.XAxis.PixelCoordinate(7)), 6.8, 7.2);
		}

		[Fact]
		public void LegendListsTheShownCurvesAndReportsTheEntryUnderTheMouse()
		{
			var plot = NewPlot();
			double[] x = { 0, 10, 20 }, y = { 0, 0.5, 1 };
			// This curve is set to NoDisplay, so it gets no legend entry. The shown curve keeps
			// its collection index 1.
			plot.DataCurves.Add("hidden", x, y).Curve.DisplayInLegend = LegendMode.NoDisplay;
			plot.DataCurves.Add("shown", x, y);
			plot.ToleranceCurves.Add("limit", x, y).Curve.DisplayInLegend = LegendMode.Selectable;
			plot.Legend.Show.State = true;
			Paint(plot);

			// the legend column lies right of the plot
			var hits = new System.Collections.Generic.List<(LegendItemType, int)>();
			var where = new System.Collections.Generic.Dictionary<LegendItemType, Point>();
			// The scan covers every row of the right half, stepping four pixels across. It records
			// each distinct entry once, in the order first met, together with the first point that
			// hit it.
			for (int py = 0; py < plot.Height; py++)
				for (int px = plot.Width / 2; px < plot.Width; px += 4)
				{
					var type = plot.Legend.HitTest(px, py, out int index);
					if (type != LegendItemType.None && !hits.Contains((type, index)))
					{
						hits.Add((type, index));
						where[type] = new Point(px, py);
					}
				}
			// The hidden curve is absent. The entries report their own collection indexes: 1 among
			// the data curves and 0 among the tolerance curves.
			Assert.Equal(new[] { (LegendItemType.DataCurve, 1), (LegendItemType.ToleranceCurve, 0) }, hits);

			var entered = new System.Collections.Generic.List<(int, LegendItemType)>();
			plot.EnterLegendRectangle += (s, e) => entered.Add((e.Index, e.ItemType));
			// A mouse move over a known entry point must raise EnterLegendRectangle exactly once,
			// with that entry's index and type.
			plot.DispatchMouseMessage(UIMessage.MOUSEMOVE, where[LegendItemType.ToleranceCurve], System.Windows.Forms.Keys.None);
			Assert.Equal(new[] { (0, LegendItemType.ToleranceCurve) }, entered);
		}
	}
}
