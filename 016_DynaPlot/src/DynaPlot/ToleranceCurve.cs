/*
 * Wraps a Curve set up as a tolerance limit: it is marked, hidden from the legend and flipped.
 * Type and Decoration read and write the curve's own tolerance type and flipped flag. Index and
 * the test flag live here and are kept by the owning collection, which switches the test off once
 * it has replaced this curve's points.
 */
using DataSeries;

namespace DynaPlot
	{
	public class ToleranceCurve
		{
		internal Curve baseCurve = null;
		internal bool toleranceEnabled = true;
		internal int index = 0;

		public Curve Curve
			{
			get { return baseCurve; }
			}

		public int Index
			{
			get {return index;}
			set {index = value;}
			}

		public bool ToleranceTestEnabled
			{
			get { return toleranceEnabled; }
			set { toleranceEnabled = value;}
			}

		public ToleranceType Type
			{
			get { return baseCurve.toleranceType; }
			set { baseCurve.toleranceType = value; }
			}

		IPlotView cvToleranceCurves = null;

		/// <summary>
		/// Hands the view to the base curve so it plots with that view's transform.
		/// </summary>
		internal void SetContext(IPlotView cvs)
			{
			cvToleranceCurves = cvs;
			baseCurve.SetPlotTransform(cvs);
			}

		public bool Decoration
			{
			get
				{
				return baseCurve.IsFlipped;
				}
			set
				{
				baseCurve.IsFlipped = value;
				}
			}

		/// <summary>
		/// The last pen style is the curve's selected-state pen; the collection passes its red
		/// inconsistent pen here.
		/// </summary>
		internal ToleranceCurve(DynaPlot.BoolChangedHandler dp, DynaPlot.CurveHandler ax, DynaPlot.ToggleSwitchHandler pl, string sTitle, double[] dblXA, double[] dblY0A, int iPointCount, PenStyle penstyl, PenStyle CurveLineStyleSelected)
			{
			baseCurve = new Curve(dp, ax, pl, sTitle, dblXA, dblY0A, iPointCount, penstyl, CurveLineStyleSelected);
			baseCurve.IsMarked = true;
			baseCurve.DisplayInLegend = LegendMode.NoDisplay;
			baseCurve.IsFlipped = true;
			index = 0;
			toleranceEnabled = true;
			}
		}
	}
