/*
 * Holds one plotted curve: its x and y series, its pens and drawing options, and the geometry used
 * to split it against a tolerance limit and to measure its vertical gap to another curve. Two
 * callbacks are passed in at construction and used throughout. Data changes raise cDataHasChanged,
 * and most appearance setters call cCheckForFlashingCurves with false. A timer swaps the main
 * pen's line style while Flashing is on, and the styles saved when flashing starts are restored
 * when it stops. The log-scale checks, HitTest and VerticalDistanceTo read the axis scale from the
 * plot view given to SetPlotTransform; until that call they treat both axes as linear.
 */
using System;
using System.Collections;
using System.IO;
using DataSeries;
namespace DynaPlot
{
	public class Curve
	{
		/// <summary>
		/// ApplyVerticalShift raises cDataHasChanged only when this is something other than None.
		/// </summary>
		internal ToleranceType toleranceType = ToleranceType.None;
		/// <summary>
		/// Created in both constructors with this curve as the callback state and a 100 interval.
		/// Its Enable flag is what the Flashing property reports.
		/// </summary>
		private Timer curveFlashTimer = null;
		private System.Threading.TimerCallback flashing_callback = new System.Threading.TimerCallback(OnFlashTimer);
		/// <summary>
		/// The Flashing setter does nothing while this is null. The other setters call it without
		/// checking.
		/// </summary>
		private DynaPlot.BoolChangedHandler cCheckForFlashingCurves = null;
		private DynaPlot.CurveHandler cDataHasChanged = null;
		/// <summary>
		/// Stays null until SetPlotTransform is called. While it is null, IsLogX and IsLogY return
		/// false and HitTest finds no point.
		/// </summary>
		private IPlotView plotView = null;
		private ToggleSwitch visible = null;

		// Fields
		internal LinearSeries xValues;
		internal LinearSeries yValues;
		private string name;
		private PenStyle penStyle1;
		private PenStyle penStyle2;
		private bool isAFunction;
		private bool isMarked;
		private int yAxis;
		private bool drawBehindGrid;
		private bool isLocked;
		private int drawIndex;
		private CurveStyles style;
		private double baseLineY;
		private double bandWidth;
		private double offsetX;
		private double offsetY;
		private bool isFlipped;
		private InterpolationMethod interpolationMethod;
		internal TrackCollection pointSet;
		private SegmentCollection segments;
		private LegendMode legendMode;
		private PointStyle pointStyle;
		private System.Drawing.Bitmap bitmapImage;
		private string bitmapPath;

		// Methods
		internal Curve(DynaPlot.BoolChangedHandler checkForFlashingCurves, DynaPlot.CurveHandler dataHasChanged, DynaPlot.ToggleSwitchHandler visibleChanged, string curveName, double[] xData, double[] yData, int count, PenStyle pen, PenStyle pen2)
		{
			// StoreAction.NEW replaces any stored content with the first count values of each
			// array.
			cCheckForFlashingCurves = checkForFlashingCurves;
			cDataHasChanged = dataHasChanged;
			this.curveFlashTimer = new Timer(flashing_callback, this);
			this.curveFlashTimer.Interval = 100;
			visible = new ToggleSwitch(true, visibleChanged);
			pointSet = new TrackCollection();
			xValues = new LinearSeries();
			yValues = new LinearSeries();
			xValues.Splice(xData, 0, count, StoreAction.NEW);
			yValues.Splice(yData, 0, count, StoreAction.NEW);
			name = curveName;
			// New PenStyle objects are built from the arguments here, whereas the parametric
			// constructor stores the passed references themselves.
			penStyle1 = new PenStyle(pen);
			penStyle2 = new PenStyle(pen2);
			pointStyle = PointStyle.None;
			isFlipped = false;
			bitmapImage = null;
			bitmapPath = "";
			isAFunction = false;
			isMarked = false;
			yAxis = 0;
			drawIndex = -1;
			interpolationMethod = InterpolationMethod.Line;
			legendMode = LegendMode.Selectable;
			segments = new SegmentCollection(cDataHasChanged, cCheckForFlashingCurves, this);
		}

		/// <summary>
		/// Parametric form: only y values are given, and the x series is built from xStart and
		/// xStep.
		/// </summary>
		internal Curve(DynaPlot.BoolChangedHandler checkForFlashingCurves, DynaPlot.CurveHandler dataHasChanged, DynaPlot.ToggleSwitchHandler visibleChanged, string curveName, double xStart, double xStep, double[] yData, int count, PenStyle pen, PenStyle pen2)
		{
			cCheckForFlashingCurves = checkForFlashingCurves;
			cDataHasChanged = dataHasChanged;
			visible = new ToggleSwitch(true, visibleChanged);
			pointSet = new TrackCollection();
			xValues = new LinearSeries();
			yValues = new LinearSeries();
			name = curveName;
			penStyle1 = pen;
			penStyle2 = pen2;
			pointStyle = PointStyle.None;
			isFlipped = false;
			bitmapImage = null;
			bitmapPath = "";
			isAFunction = false;
			isMarked = false;
			yAxis = 0;
			drawIndex = -1;
			interpolationMethod = InterpolationMethod.Line;
			legendMode = LegendMode.Selectable;
			segments = new SegmentCollection(cDataHasChanged, cCheckForFlashingCurves, this);
			yValues.Splice(yData, 0, count, StoreAction.NEW);
			// y must be spliced first, because the x series is sized from yValues.GetCount().
			xValues = new LinearSeries(yValues.GetCount(), xStart, xStep);
			this.curveFlashTimer = new Timer(flashing_callback, this);
			this.curveFlashTimer.Interval = 100;
		}

		/// <summary>
		/// Must be called before log-scale detection, VerticalDistanceTo or HitTest can use real
		/// axis settings.
		/// </summary>
		internal void SetPlotTransform(IPlotView plotView)
		{
			this.plotView = plotView;
		}

		/// <summary>
		/// Gets the segment collection.
		/// </summary>
		/// <value>The segment collecton.</value>
		public SegmentCollection Segments { get { return this.segments; } }

		internal double GetXValue(int index)
		{
			return this.xValues.GetValue(index);
		}

		internal double GetYValue(int index)
		{
			return this.yValues.GetValue(index);
		}

		/// <summary>
		/// Updates the data in a curve.
		/// </summary>
		/// <param name="xData">The x scale values</param>
		/// <param name="yData">The y scale values</param>
		/// <param name="count">The number of points to update.</param>
		public void UpdateData(double[] xData, double[] yData, int count = -1)
		{
			// When either array is null, count must equal the current point count, or IllegalValue
			// is thrown before anything changes.
			if ((xData == null) || (yData == null))
			{
				if (count != this.GetCount())
				{
					throw new Exception(ErrorCode.IllegalValue);
				}
			}
			this.xValues.Splice(xData, 0, count, StoreAction.NEW);
			yValues.Splice(yData, 0, count, StoreAction.NEW);
			if (this.cDataHasChanged != null)
			{
				this.cDataHasChanged(this);
			}
		}

		/// <summary>
		/// Replaces y and rebuilds x as a new evenly stepped series sized to the new y count, then
		/// notifies.
		/// </summary>
		public void UpdateDataParametric(double xStart, double xStep, double[] yData, int count = -1)
		{
			yValues.Splice(yData, 0, count, StoreAction.NEW);
			xValues=new LinearSeries(yValues.GetCount(),xStart,xStep);
			if (this.cDataHasChanged != null)
			{
				this.cDataHasChanged(this);
			}
		}

		/// <summary>
		/// Appends points to the curve.
		/// </summary>
		/// <param name="xData">The x values.</param>
		/// <param name="yData">The y values.</param>
		/// <param name="count">The number of points to append.</param>
		public void PushData(double[] xData, double[] yData, int count)
		{
			// Both series are pushed by the same count, which keeps x and y aligned.
			this.xValues.Splice(xData, 0, count, StoreAction.PUSH);
			this.yValues.Splice(yData, 0, count, StoreAction.PUSH);

			if (this.cDataHasChanged != null)
			{
				this.cDataHasChanged(this);
			}
		}

		/// <summary>
		/// Overwrites count values starting at start. Either array may be null to patch only the
		/// other axis. The change notice is raised even when both arrays are null.
		/// </summary>
		public void PatchData(int start, double[] xData, double[] yData, int count)
		{
			if (xData != null)
			{
				this.xValues.Splice(xData, start, count, StoreAction.PATCH);
			}
			if (yData != null)
			{
				this.yValues.Splice(yData, start, count, StoreAction.PATCH);
			}
			if (this.cDataHasChanged != null)
			{
				this.cDataHasChanged(this);
			}
		}

		/// <summary>
		/// Timer callback, with the curve as state. Each tick turns Dash into Dot5 and any other
		/// style into Dash, so the first tick after Flashing sets Dot3 yields Dash, and later ticks
		/// alternate Dash and Dot5. The chosen style is also handed to the segments.
		/// </summary>
		private static void OnFlashTimer(object state)
		{
			Curve curve = (Curve)state;
			LineStyle style = curve.PenStyle.Style;
			if (style == LineStyle.Dash)
			{
				style = LineStyle.Dot5;
			}
			else
			{
				style = LineStyle.Dash;
			}
			curve.PenStyle.Style = style;
			curve.Segments.ApplyStyleExceptInvisible(style);
		}

		// Properties
		public bool Flashing
		{
			get
			{
				return this.curveFlashTimer.Enable;
			}
			// Only acts when the handler is set and the value actually changes.
			set
			{
				if (this.cCheckForFlashingCurves != null)
				{
					if (this.curveFlashTimer.Enable != value)
					{
						if (!value)
						{
							// The timer is stopped before styles are restored, so a later tick
							// cannot overwrite the restored pen.
							this.curveFlashTimer.Enable = false;
							penStyle1.RestoreStyle();
							this.Segments.RestoreStyles();
							this.cCheckForFlashingCurves(false);
						}
						else
						{
							// The styles are saved before the pen is set to Dot3, so turning
							// flashing off returns to the look from before flashing.
							this.Segments.SaveStyles();
							penStyle1.SaveStyle();
							penStyle1.Style = LineStyle.Dot3;
							this.curveFlashTimer.Enable = true;
						}
					}
				}
			}
		}

		public int FlashTime
		{
			get
			{
				return this.curveFlashTimer.Interval;
			}
			set
			{
				this.curveFlashTimer.Interval = value;
			}
		}

		public string Name
		{
			get
			{
				return this.name;
			}
			set
			{
				this.name = value;
			}
		}

		public bool IsAFunction
		{
			get
			{
				return this.isAFunction;
			}
			set
			{
				this.isAFunction = value;
			}
		}

		
		internal bool IsMarked
		{
			get
			{
				return this.isMarked;
			}
			set
			{
				this.isMarked = value;
			}
		}
		
		public bool DrawBehindGrid
		{
			get
			{
				return this.drawBehindGrid;
			}
			set
			{
				this.drawBehindGrid = value;
				// Like the other appearance setters, this passes false to the handler after
				// storing the value.
				this.cCheckForFlashingCurves(false);
			}
		}

		public ToggleSwitch Visible
		{
			get
			{
				return this.visible;
			}
		}

		public int DrawIndex
		{
			get
			{
				return this.drawIndex;
			}
			set
			{
				this.drawIndex = value;
			}
		}

		public int YAxis
		{
			get
			{
				return this.yAxis;
			}
			set
			{
				this.yAxis = value;
			}
		}

		/// <summary>
		/// Counts y values, because parametric curves generate x from the y count.
		/// </summary>
		internal int GetCount()
		{
			return this.yValues.GetCount();
		}
		
		public int Length
		{
			get
			{
				return this.GetCount();
			}
		}
		
		/// <summary>
		/// Delegates to the primary pen, which is the one flashing modifies.
		/// </summary>
		internal int GetPenSegment(int segment, double scale)
		{
			return this.penStyle1.ComputeScaledWidth(segment, scale);
		}

		internal System.Drawing.Color GetColor()
		{
			return this.penStyle1.Color;
		}

		internal LineStyle GetLineStyle()
		{
			return this.penStyle1.Style;
		}

		public PenStyle PenStyle
		{
			get
			{
				return penStyle1;
			}
		}
		public PenStyle Penstyle2
		{
			get
			{
				return penStyle2;
			}
		}
		
		public CurveStyles Style
		{
			get
			{
				return this.style;
			}
			set
			{
				this.style = value;
				this.cCheckForFlashingCurves(false);
			}
		}

		public double BaseLineY
		{
			get
			{
				return this.baseLineY;
			}
			set
			{
				this.baseLineY = value;
				this.cCheckForFlashingCurves(false);
			}
		}

		public double BandWidth
		{
			get
			{
				return this.bandWidth;
			}
			set
			{
				// Zero or negative widths throw IllegalValue, and the previous width is kept.
				if (value <= 0.0)
				{
					throw new Exception(ErrorCode.IllegalValue);
				}
				this.bandWidth = value;
				this.cCheckForFlashingCurves(false);
			}
		}

		public double OffsetX
		{
			get
			{
				return this.offsetX;
			}
			set
			{
				this.offsetX = value;
				this.cCheckForFlashingCurves(false);
			}
		}

		public double OffsetY
		{
			get
			{
				return this.offsetY;
			}
			set
			{
				this.offsetY = value;
				this.cCheckForFlashingCurves(false);
			}
		}

		internal bool IsFlipped
		{
			get
			{
				return this.isFlipped;
			}
			set
			{
				this.isFlipped = value;
			}
		}

		public InterpolationMethod InterpolationMethod
		{
			get
			{
				return this.interpolationMethod;
			}
			set
			{
				this.interpolationMethod = value;
			}
		}

		/// <summary>
		/// A non-function curve is closed when it has at least 4 points and its first and last
		/// points match exactly. Example: (0,0),(1,0),(1,1),(0,0) gives true. With 3 points it
		/// gives false even if the ends match.
		/// </summary>
		internal bool IsClosedCurve()
		{
			if (this.isAFunction)
			{
				return false;
			}
			int count = this.yValues.GetCount();
			if (count < 4)
			{
				return false;
			}
			if (this.xValues.GetValue(0) != this.xValues.GetValue(count - 1))
			{
				return false;
			}
			return (this.yValues.GetValue(0) == this.yValues.GetValue(count - 1));
		}

		/// <summary>
		/// An offset of zero means none. On a linear scale the offset is added; on any other scale
		/// it multiplies. Example: x=10 with offsetX=2 gives 12 on Lin and 20 otherwise.
		/// </summary>
		internal double GetScaledX(int index, ScaleType scaleType)
		{
			if (this.offsetX == 0.0)
			{
				return this.xValues.GetValue(index);
			}
			if (scaleType == ScaleType.Lin)
			{
				return (this.xValues.GetValue(index) + this.offsetX);
			}
			return (this.xValues.GetValue(index) * this.offsetX);
		}

		/// <summary>
		/// Same rule as GetScaledX, applied to y with offsetY.
		/// </summary>
		internal double GetScaledY(int index, ScaleType scaleType)
		{
			if (this.offsetY == 0.0)
			{
				return this.yValues.GetValue(index);
			}
			if (scaleType == ScaleType.Lin)
			{
				return (this.yValues.GetValue(index) + this.offsetY);
			}
			LinearSeries v = this.yValues;
			return (v.GetValue(index) * this.offsetY);
		}

		/// <summary>
		/// start must be non-negative and start+count no more than the point count. Example: with
		/// 10 points, start 8 and count 3 gives end 11 and throws BadIndex.
		/// </summary>
		public double[] GetDataX(int start, int count)
		{
			if (start >= 0)
			{
				int end = start + count;
				if (end <= this.xValues.GetCount())
				{
					double[] result;
					xValues.Extract(start, count, out result);
					return result;
				}
			}
			throw new Exception(ErrorCode.BadIndex);
		}

		/// <summary>
		/// Same bounds as GetDataX, but failures throw IllegalValue instead of BadIndex.
		/// </summary>
		public double[] GetDataY(int start, int count)
		{
			if (start < 0)
			{
				throw new Exception(ErrorCode.IllegalValue);
			}
			if ((start + count) > this.yValues.GetCount())
			{
				throw new Exception(ErrorCode.IllegalValue);
			}
			
			double[] result;
			yValues.Extract(start, count, out result);
			return result;
		}

		internal bool IsLocked
		{
			get
			{
				return this.isLocked;
			}
			set
			{
				this.isLocked = value;
			}
		}
		public double XValue(int index)
		{
			return this.GetXValue(index);
		}

		public double YValue(int index)
		{
			return this.GetYValue(index);
		}

		// Nested Types
		internal class Range
		{
			// Fields
			public double Start;
			/// <summary>
			/// Start and end may come in either order; TryIntersectRanges sorts them with min and
			/// max.
			/// </summary>
			public double end;
		}

		// Nested Types
		internal delegate void TimerEventHandler2(object sender, TimerEventArgs e); 

		// More methods
		internal static TrackCollection BuildToleranceSegments(Curve curve, ToleranceCurve tolerance, bool logX, bool logY)
		{
			// Splits the curve into tracks at each point where it crosses the tolerance limit
			// curve. Each curve segment, from the previous point to the current one, is tested
			// against every limit segment in turn. If the tolerance test is disabled, an empty
			// collection is returned.
			TrackCollection tracks = new TrackCollection();
			if (!tolerance.ToleranceTestEnabled)
			{
				return tracks;
			}
			bool isUpper = tolerance.Type == ToleranceType.Upper;
			bool isLower = tolerance.Type == ToleranceType.Lower;
			bool isOuter = tolerance.Type == ToleranceType.Outer;
			bool isInner = tolerance.Type == ToleranceType.Inner;
			Curve limit = tolerance.Curve;
			int count = curve.GetCount();
			int remaining = count;
			int limitCount = limit.GetCount();
			// Tells the function-limit early exit below which way the limit's x runs.
			bool descending = limit.GetXValue(0) > limit.GetXValue(limitCount - 1);
			bool limitIsFunction = limit.IsAFunction;
			// Upper and Lower limits get extra end pieces reaching out to these far bounds. For
			// log y, low is 1/high so that Log10 stays defined.
			double high = 1E+10;
			double low;
			if (logY)
			{
				low = 1.0 / high;
			}
			else
			{
				low = -high;
			}
			// Before the first point the previous point lies far to the left at the first y. The
			// first pass therefore tests a horizontal run ending at the first point, and the
			// parity of its crossings is checked at i == 0 below.
			Vector2D current = new Vector2D(-1E+10, curve.GetYValue(0));
			// Starts at -1 so the first increment makes it 0. It then counts the points walked
			// since the last split.
			int segmentLength = -1;
			bool onLine = false;
			Placement placement = Placement.OnTop;
			for (int i = 0; i < count; i++)
			{
				ArrayList crossings = new ArrayList();
				segmentLength++;
				Vector2D previous = current;
				current = new Vector2D(curve.GetXValue(i), curve.GetYValue(i));
				if (logX)
				{
					current.Log10X();
				}
				if (logY)
				{
					current.Log10Y();
				}
				Vector2D before;
				if (isUpper)
				{
					before = new Vector2D(limit.GetXValue(0), high);
				}
				else if (isLower)
				{
					before = new Vector2D(limit.GetXValue(0), low);
				}
				else
				{
					// For Upper and Lower, before starts on the far bound above or below the
					// limit's first point. For Outer and Inner, it is the second-to-last limit
					// point, which treats the limit as a closed polygon.
					before = new Vector2D(0.0, 0.0);
				}
				Vector2D start = new Vector2D(limit.GetXValue(0), limit.GetYValue(0));
				Vector2D end = new Vector2D(limit.GetXValue(1), limit.GetYValue(1));
				int k = 1;
				if (isOuter || isInner)
				{
					before = new Vector2D(limit.GetXValue(limitCount - 2), limit.GetYValue(limitCount - 2));
					start = new Vector2D(limit.GetXValue(0), limit.GetYValue(0));
					end = new Vector2D(limit.GetXValue(1), limit.GetYValue(1));
				}
				if (logX)
				{
					before.Log10X();
					start.Log10X();
					end.Log10X();
				}
				if (logY)
				{
					before.Log10Y();
					start.Log10Y();
					end.Log10Y();
				}
				// Walks the limit segments through window positions up to limitCount+1, which
				// includes the extension pieces past the last limit point.
				while (k <= limitCount + 1)
				{
					TriState state;
					Vector2D crossing = Vector2D.IntersectSegments(previous, current, before, start, end, out state);
					// Crossings are converted back from log space, so stored points are in data
					// units.
					if (state == TriState.TRUE)
					{
						if (logX)
						{
							crossing.Pow10X();
						}
						if (logY)
						{
							crossing.Pow10Y();
						}
						crossings.Add(crossing);
					}
					else if (state == TriState.FALSE)
					{
						LineSideTester tester = new LineSideTester(current, before, start);
						if (tester.IsOnLine() && tester.IsWithinSegment())
						{
							// On entering a run where the current point lies on a limit segment, a
							// probe stepped back from current by 10000*Epsilon along the curve
							// records which side the curve came from.
							if (!onLine)
							{
								onLine = true;
								double length = (current - previous).Length();
								Vector2D probe = current + (current - previous) * (-10000.0 * Vector2D.Epsilon / length);
								placement = Vector2D.ClassifyPoints(probe, before, start, end);
							}
						}
						else if (Vector2D.ClassifyPoints(current, before, start, end) != Placement.OnTop)
						{
							LineSideTester previousTester = new LineSideTester(previous, before, start);
							// On leaving that run, a probe just past previous is classified. If it
							// lies on the other side from the recorded placement, the curve went
							// through the limit while touching it, and that counts as a crossing.
							if (onLine && previousTester.IsOnLine() && previousTester.IsWithinSegment())
							{
								double length = (current - previous).Length();
								Vector2D probe = previous + (current - previous) * (10000.0 * Vector2D.Epsilon / length);
								if (Vector2D.ClassifyPoints(probe, before, start, end) != placement)
								{
									if (logX)
									{
										crossing.Pow10X();
									}
									if (logY)
									{
										crossing.Pow10Y();
									}
									crossings.Add(crossing);
								}
							}
							onLine = false;
						}
					}
					// For a function limit, once the limit's x has moved past this curve segment's
					// x extent, no later limit segment can meet it.
					if (limitIsFunction)
					{
						if (!descending)
						{
							if (before.X >= DrawingUtils.maxF(previous.X, current.X))
							{
								break;
							}
						}
						else if (before.X <= DrawingUtils.minF(previous.X, current.X))
						{
							break;
						}
					}
					k++;
					// Slides the three-point window one step along the limit.
					before.Copy(start);
					start.Copy(end);
					if (k < limitCount)
					{
						end = new Vector2D(limit.GetXValue(k), limit.GetYValue(k));
						if (logX)
						{
							end.Log10X();
						}
						if (logY)
						{
							end.Log10Y();
						}
					}
					else if (k == limitCount)
					{
						// Closed limits stop after the last real segment. Upper and Lower instead
						// extend from the last limit point out to the far bound.
						if (isInner || isOuter)
						{
							break;
						}
						if (isUpper)
						{
							end.Y = high;
						}
						else if (isLower)
						{
							end.Y = low;
						}
					}
					else
					{
						// Past the extension, end.Y is doubled for the final window position.
						end.Y = end.Y * 2.0;
					}
				}
				// For Outer, an even crossing count on the first pass adds a leading track with 0
				// points before any split.
				if (isOuter && i == 0 && (crossings.Count & 1) == 0)
				{
					tracks.AddTrack(new CurveSettings(0, 1.0, 1.0, System.Drawing.Color.White, LineStyle.Solid));
				}
				// At the first point only odd counts split. Later points split at every crossing.
				if (i != 0 || (crossings.Count & 1) != 0)
				{
					// Nearest-first from previous, so tracks follow the curve's direction.
					SortByDistance(ref crossings, previous);
					for (int j = 0; j < crossings.Count; j++)
					{
						// For Outer, when the first pass had an odd count and no leading track
						// exists, the first crossing is skipped.
						if (isOuter && i == 0 && j == 0 && tracks.Count == 0)
						{
							continue;
						}
						Vector2D point = (Vector2D)crossings[j];
						tracks.AddTrack(new CurveSettings(segmentLength, point.X, point.Y, System.Drawing.Color.White, LineStyle.Solid));
						// remaining tracks how many points are not yet assigned to a track.
						remaining -= segmentLength;
						segmentLength = 0;
						if (i == 0)
						{
							break;
						}
					}
				}
				crossings.Clear();
			}
			// The tail after the last crossing becomes a final track holding the leftover point
			// count.
			if (tracks.Count > 0 && remaining != 0)
			{
				tracks.AddTrack(new CurveSettings(remaining, 0.0, 0.0, System.Drawing.Color.White, LineStyle.Solid));
			}
			return tracks;
		}

		/// <summary>
		/// With logX the x values are taken as Log10; y values arrive already in the right space.
		/// Example: x1=1, x2=10, y1=0, y2=2 with logX gives (2-0)/(1-0)=2. Equal x values give
		/// division by zero, which MeasureDistance avoids through its kind bits.
		/// </summary>
		internal static double ComputeSlope(double x1, double x2, double y1, double y2, bool logX)
		{
			if (logX)
			{
				x1 = Math.Log10(x1);
				x2 = Math.Log10(x2);
			}
			return (y2 - y1) / (x2 - x1);
		}

		/// <summary>
		/// Example: y0=0, slope 2, x=100, x0=1 with logX gives 0+2*(2-0)=4.
		/// </summary>
		internal static double InterpolateLinear(double y0, double slope, double x, double x0, bool logX)
		{
			if (logX)
			{
				x = Math.Log10(x);
				x0 = Math.Log10(x0);
			}
			return y0 + slope * (x - x0);
		}

		/// <summary>
		/// Overlaps the x extents of two segments. advanceFirst says which segment ends first, and
		/// so which one the caller should step. Example: [0,2] and [1,5] overlap on [1,2] with
		/// advanceFirst true. [3,4] and [0,1] give false with advanceFirst false.
		/// </summary>
		internal static bool TryIntersectRanges(Range first, Range second, out Range overlap, out bool advanceFirst)
		{
			overlap = new Range();
			advanceFirst = false;
			double min1 = DrawingUtils.minF(first.Start, first.end);
			double max1 = DrawingUtils.maxF(first.Start, first.end);
			double min2 = DrawingUtils.minF(second.Start, second.end);
			double max2 = DrawingUtils.maxF(second.Start, second.end);
			if (max1 < min2)
			{
				advanceFirst = true;
				return false;
			}
			if (max2 < min1)
			{
				advanceFirst = false;
				return false;
			}
			overlap.Start = DrawingUtils.maxF(min1, min2);
			advanceFirst = true;
			overlap.end = DrawingUtils.minF(max1, max2);
			if (max2 < max1)
			{
				advanceFirst = false;
			}
			return true;
		}

		/// <summary>
		/// Both curves are measured with this curve's log flags. The result is the smallest value
		/// of this curve's y minus the other's over their shared x range.
		/// </summary>
		public double VerticalDistanceTo(Curve other)
		{
			return MeasureDistance(this.xValues, this.yValues, other.xValues, other.yValues, this.IsLogX(), this.IsLogY());
		}

		/// <summary>
		/// Merge-walks both polylines along x, stepping whichever segment ends first. For each
		/// overlapping pair it computes a signed gap y1-y2 and keeps the minimum. Either series
		/// being empty gives 0. If no segments overlap, the start value 1000000.0 is what comes
		/// back (raised as a power of ten for log y).
		/// </summary>
		internal static double MeasureDistance(LinearSeries x1, LinearSeries y1, LinearSeries x2, LinearSeries y2, bool logX, bool logY)
		{
			Range rangeX1 = new Range();
			Range rangeX2 = new Range();
			Range rangeY1 = new Range();
			Range rangeY2 = new Range();
			Range overlap;
			int count1 = x1.GetCount();
			int count2 = x2.GetCount();
			if (count1 == 0 || count2 == 0)
			{
				return 0.0;
			}
			int index1 = 0;
			int index2 = 0;
			rangeX1.Start = x1.GetValue(index1);
			rangeX1.end = x1.GetValue(index1 + 1);
			rangeX2.Start = x2.GetValue(index2);
			rangeX2.end = x2.GetValue(index2 + 1);
			double minimum = 1000000.0;
			bool advanceFirst = false;
			double distance = 0.0;
			while (index1 < count1 - 1 && index2 < count2 - 1)
			{
				if (!TryIntersectRanges(rangeX1, rangeX2, out overlap, out advanceFirst))
				{
					if (advanceFirst)
					{
						if (index1 >= count1 - 2)
						{
							break;
						}
						index1++;
						rangeX1.Start = x1.GetValue(index1);
						rangeX1.end = x1.GetValue(index1 + 1);
					}
					else
					{
						if (index2 >= count2 - 2)
						{
							break;
						}
						index2++;
						rangeX2.Start = x2.GetValue(index2);
						rangeX2.end = x2.GetValue(index2 + 1);
					}
					continue;
				}
				rangeY1.Start = y1.GetValue(index1);
				rangeY1.end = y1.GetValue(index1 + 1);
				rangeY2.Start = y2.GetValue(index2);
				rangeY2.end = y2.GetValue(index2 + 1);
				if (logY)
				{
					rangeY1.Start = Math.Log10(rangeY1.Start);
					rangeY1.end = Math.Log10(rangeY1.end);
					rangeY2.Start = Math.Log10(rangeY2.Start);
					rangeY2.end = Math.Log10(rangeY2.end);
				}
				// Bit flags: 1 means the first segment has no x extent, 2 that it is flat in y; 4
				// and 8 mean the same for the second segment.
				int kind = 0;
				if (Math.Abs(rangeX1.Start - rangeX1.end) < 1E-06)
				{
					kind += 1;
				}
				if (Math.Abs(rangeY1.Start - rangeY1.end) < 1E-06)
				{
					kind += 2;
				}
				if (Math.Abs(rangeX2.Start - rangeX2.end) < 1E-06)
				{
					kind += 4;
				}
				if (Math.Abs(rangeY2.Start - rangeY2.end) < 1E-06)
				{
					kind += 8;
				}
				double slope1;
				double slope2;
				double first1;
				double last1;
				double first2;
				double last2;
				switch (kind)
				{
					// Two sloped segments. When the slopes differ, the gap is linear in x, so its
					// minimum is at one end of the overlap. Example: (0,4)-(2,6) against
					// (0,1)-(2,5) on [0,2] gives min(3,1)=1. With equal slopes the gap is
					// constant, so one end is enough.
					case 0:
						slope1 = ComputeSlope(rangeX1.Start, rangeX1.end, rangeY1.Start, rangeY1.end, logX);
						slope2 = ComputeSlope(rangeX2.Start, rangeX2.end, rangeY2.Start, rangeY2.end, logX);
						if (Math.Abs(slope2 - slope1) > 1E-06)
						{
							first1 = InterpolateLinear(rangeY1.Start, slope1, overlap.Start, rangeX1.Start, logX);
							last1 = InterpolateLinear(rangeY1.Start, slope1, overlap.end, rangeX1.Start, logX);
							first2 = InterpolateLinear(rangeY2.Start, slope2, overlap.Start, rangeX2.Start, logX);
							last2 = InterpolateLinear(rangeY2.Start, slope2, overlap.end, rangeX2.Start, logX);
							distance = DrawingUtils.minF(first1 - first2, last1 - last2);
						}
						else
						{
							first1 = InterpolateLinear(rangeY1.Start, slope1, overlap.Start, rangeX1.Start, logX);
							first2 = InterpolateLinear(rangeY2.Start, slope2, overlap.Start, rangeX2.Start, logX);
							distance = first1 - first2;
						}
						break;
					// A vertical first segment is compared at its own x, using its lowest y.
					case 1:
						slope2 = ComputeSlope(rangeX2.Start, rangeX2.end, rangeY2.Start, rangeY2.end, logX);
						first2 = InterpolateLinear(rangeY2.Start, slope2, rangeX1.Start, rangeX2.Start, logX);
						distance = DrawingUtils.minF(rangeY1.Start, rangeY1.end) - first2;
						break;
					case 2:
						slope2 = ComputeSlope(rangeX2.Start, rangeX2.end, rangeY2.Start, rangeY2.end, logX);
						first2 = InterpolateLinear(rangeY2.Start, slope2, overlap.Start, rangeX2.Start, logX);
						last2 = InterpolateLinear(rangeY2.Start, slope2, overlap.end, rangeX2.Start, logX);
						distance = DrawingUtils.minF(rangeY1.Start - first2, rangeY1.Start - last2);
						break;
					// A vertical second segment contributes its highest y, which gives the
					// smallest gap.
					case 4:
						slope1 = ComputeSlope(rangeX1.Start, rangeX1.end, rangeY1.Start, rangeY1.end, logX);
						first1 = InterpolateLinear(rangeY1.Start, slope1, rangeX2.Start, rangeX1.Start, logX);
						distance = first1 - DrawingUtils.maxF(rangeY2.Start, rangeY2.end);
						break;
					case 5:
						distance = DrawingUtils.minF(rangeY1.Start, rangeY1.end) - DrawingUtils.maxF(rangeY2.Start, rangeY2.end);
						break;
					case 6:
						distance = rangeY1.Start - DrawingUtils.maxF(rangeY2.Start, rangeY2.end);
						break;
					// A flat second segment: the first segment's y at both ends of the overlap,
					// minus the constant y.
					case 8:
						slope1 = ComputeSlope(rangeX1.Start, rangeX1.end, rangeY1.Start, rangeY1.end, logX);
						first1 = InterpolateLinear(rangeY1.Start, slope1, overlap.Start, rangeX1.Start, logX);
						last1 = InterpolateLinear(rangeY1.Start, slope1, overlap.end, rangeX1.Start, logX);
						distance = DrawingUtils.minF(first1 - rangeY2.Start, last1 - rangeY2.Start);
						break;
					case 9:
						distance = DrawingUtils.minF(rangeY1.Start, rangeY1.end) - rangeY2.Start;
						break;
					case 10:
						distance = rangeY1.Start - rangeY2.Start;
						break;
				}
				minimum = DrawingUtils.minF(distance, minimum);
				// After a measured overlap, the same advanceFirst rule steps one side. The loop
				// ends when that side has no further segment.
				if (advanceFirst)
				{
					if (index1 >= count1 - 2)
					{
						break;
					}
					index1++;
					rangeX1.Start = x1.GetValue(index1);
					rangeX1.end = x1.GetValue(index1 + 1);
				}
				else
				{
					if (index2 >= count2 - 2)
					{
						break;
					}
					index2++;
					rangeX2.Start = x2.GetValue(index2);
					rangeX2.end = x2.GetValue(index2 + 1);
				}
			}
			// With log y the minimum is a difference of logs, so 10 to that power gives the ratio
			// of y values.
			if (logY)
			{
				return Math.Pow(10.0, minimum);
			}
			return minimum;
		}

		/// <summary>
		/// Orders points by squared distance to reference, nearest first. Equal distances are never
		/// swapped, and lists with fewer than 2 points are left as they are. The do-while repeats
		/// the full pass until a pass makes no swap.
		/// </summary>
		private static void SortByDistance(ref ArrayList points, Vector2D reference)
		{
			if (points.Count < 2)
			{
				return;
			}
			double[] d = new double[points.Count];
			double refX = reference.X;
			double refY = reference.Y;
			for (int index = 0; index < points.Count; index++)
			{
				double dx = refX - ((Vector2D) points[index]).X;
				double dy = refY - ((Vector2D) points[index]).Y;
				d[index] = dx * dx + dy * dy;
			}
			bool swapped;
			do
			{
				swapped = false;
				for (int i = 0; i < (points.Count - 1); i++)
				{
					for (int j = i + 1; j < points.Count; j++)
					{
						if (d[j] < d[i])
						{
							double swapDistance = d[j];
							Vector2D swap = (Vector2D) points[j];
							d[j] = d[i];
							d[i] = swapDistance;
							points[j] = points[i];
							points[i] = swap;
							swapped = true;
						}
					}
				}
			}
			while (swapped);
		}
		public LegendMode DisplayInLegend
		{
			get
			{
				return this.legendMode;
			}
			set
			{
				this.legendMode = value;
				this.cCheckForFlashingCurves(false);
			}
		}
		public PointStyle PointStyle
		{
			get
			{
				return this.pointStyle;
			}
			set
			{
				this.pointStyle = value;
			}
		}

		public string Bitmap
		{
			get
			{
				return this.bitmapPath;
			}
			set
			{
				// The path must name an existing file, or FileNotFound is thrown and the old path
				// is kept.
				FileInfo info = new FileInfo(value);
				if (info.Exists)
				{
					this.bitmapPath = value;
					if (this.bitmapImage != null)
					{
						// The cached image is dropped so that DrawBitmap reloads it from the new
						// path on the next draw.
						this.bitmapImage.Dispose();
					}
					this.bitmapImage = null;
					this.cCheckForFlashingCurves(false);
				}
				else
				{
					throw new Exception(ErrorCode.FileNotFound);
				}
			}
		}

		internal void DrawBitmap(System.Drawing.Graphics graphics, System.Drawing.Point location)
		{
			// Loads the image on first draw. If the file no longer exists, nothing is drawn.
			if ((this.bitmapPath.Length != 0) && (this.bitmapImage == null))
			{
				FileInfo info = new FileInfo(this.bitmapPath);
				if (info.Exists)
				{
					this.bitmapImage = new System.Drawing.Bitmap(info.FullName);
				}
			}
			if (this.bitmapImage != null)
			{
				// Centers the image on the point. Example: a 20x10 image at (100,50) has its
				// top-left corner at (90,45). Point is a value type, so the caller's point does
				// not move.
				location.Offset(-(this.bitmapImage.Width / 2), -(this.bitmapImage.Height / 2));
				graphics.DrawImage(this.bitmapImage, location);
			}
		}

		/// <summary>
		/// Bit 1 of the plot view's scale type marks a log x axis.
		/// </summary>
		private bool IsLogX()
		{
			int scaleType = 0;
			if (this.plotView != null)
			{
				scaleType = this.plotView.GetScaleType();
			}
			return ((scaleType & 1) != 0);
		}

		/// <summary>
		/// Curves on yAxis 0 read bit 2, and curves on any other axis read bit 4. Example: scale
		/// type 5 means log x, linear axis 0, and log for other axes.
		/// </summary>
		private bool IsLogY()
		{
			int scaleType = 0;
			if (this.plotView != null)
			{
				scaleType = this.plotView.GetScaleType();
			}
			if (this.yAxis != 0)
			{
				return ((scaleType & 4) != 0);
			}
			return ((scaleType & 2) != 0);
		}

		/// <summary>
		/// Finds the point nearest (x,y) in plot coordinates and returns that distance truncated to
		/// an int. Example: a nearest point 3 and 4 units away gives 25, so the result is 5. With
		/// no plot view or no points, index stays -1 and the result is 100000.
		/// </summary>
		public int HitTest(int x, int y, out int index)
		{
			index = -1;
			double minSquaredDistance = 1E+10;
			if (this.plotView != null)
			{
				ScaleType scaleX = this.IsLogX() ? ScaleType.Log : ScaleType.Lin;
				ScaleType scaleY = this.IsLogY() ? ScaleType.Log : ScaleType.Lin;
				for (int i = 0; i < this.xValues.GetCount(); i++)
				{
					double dx = x - this.plotView.LogCoordinateX(this.GetScaledX(i, scaleX));
					double dy = y - this.plotView.LogCoordinateY(this.GetScaledY(i, scaleY), this.yAxis);
					double squaredDistance = dx * dx + dy * dy;
					if (squaredDistance < minSquaredDistance)
					{
						minSquaredDistance = squaredDistance;
						index = i;
					}
				}
			}
			return (int)Math.Sqrt(minSquaredDistance);
		}

		public void ShiftVertically(double shift)
		{
			// Public shifts always request the tolerance change notice.
			this.ApplyVerticalShift(shift, true);
		}

		/// <summary>
		/// On a log y axis the shift is a factor; on a linear axis it is added. Example: shift 2
		/// turns y=5 into 10 on log and 7 on linear. The data-changed callback runs only when
		/// notify is set and this curve has a tolerance type, while the flashing check runs every
		/// time.
		/// </summary>
		internal void ApplyVerticalShift(double shift, bool notify)
		{
			int count = this.yValues.GetCount();
			if (this.IsLogY())
			{
				for (int i = 0; i < count; i++)
				{
					this.yValues.SetValue(i, this.yValues.GetValue(i) * shift);
				}
			}
			else
			{
				for (int i = 0; i < count; i++)
				{
					this.yValues.SetValue(i, this.yValues.GetValue(i) + shift);
				}
			}
			if (notify && (this.toleranceType != ToleranceType.None))
			{
				this.cDataHasChanged(this);
			}
			this.cCheckForFlashingCurves(false);
		}
	}
}
