/*
 * Holds the DynaPlot control's state: pens, axes, text styles, curve collections, bitmaps and the
 * delegates behind its public events. Each event's add and remove accessors are marked
 * Synchronized, so subscribing and unsubscribing from different threads do not lose handlers. A
 * timer callback queues TimerEvent work onto the UI thread and lets only one tick wait there at a
 * time. SetStyle applies one of two stock colour schemes to objects created elsewhere, so those
 * objects must exist before it is called. Dispose releases the license, switches the refresh timer
 * off and then disposes owned components.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.CompilerServices;
using DataSeries;
#pragma warning disable 414
namespace DynaPlot
{
	[LicenseProviderAttribute(typeof(RegistryLicenseProvider)), 
	 ToolboxBitmapAttribute(typeof(DynaPlot), "DynaPlotDotNet.ico")] 
	public partial class DynaPlot : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// These values are the standard Win32 window message numbers for destroy, move, key-down,
		/// char, key-up and the system-key variants.
		/// </summary>
		private const int WmDestroy = 0x0002;
		private const int WmMove = 0x0003;
		private const int WmKeyDown = 0x0100;
		private const int WmChar = 0x0102;
		private const int WmKeyUp = 0x0101;
		private const int WmSysKeyDown = 0x0104;
		private const int WmSysKeyUp = 0x0105;

		private int currentIndex;
		private System.Drawing.Pen linePen;
		private System.Drawing.SolidBrush fillBrush;
		private System.ComponentModel.License license;
		private Properties plotProperties;
		private System.ComponentModel.Container components;
		internal PlotFrame ChartStyle;
		internal Axis XAxis;
		/// <summary>
		/// There is one axis per Y scale, and each entry lines up with YUnitTexts, YNumbersTexts
		/// and YTitleTexts below.
		/// </summary>
		internal Axis[] YAxes;
		internal Axes AxesPart;
		private Labels axisLabels;
		private Labels[] labelSets;
		private Markers markers;
		private Timer refreshTimer;
		private Chart chart;
		private Plot plot;
		private ActionState actionController;
		private int zoomLevel;
		private double scaleFactor;
		private bool autoScaling;
		private bool cursorVisible;
		private double lastX;
		private double lastY;
		private bool isDrawing;
		internal BoolChangedHandler Context;
		private System.Threading.TimerCallback timerCallback;
		private ToggleSwitch legendSwitch;
		internal ToggleSwitch BitmapModeSwitch;
		internal ActiveYAxis ActiveAxis;
		internal PenStyle primaryStyle;
		internal PenStyle secondaryStyle;
		internal PenStyle LockPen;
		internal PenStyle CursorPen;
		/// <summary>
		/// SetStyle writes to indices 0 and 1 of seriesStyles and bandStyles, so both arrays need
		/// at least two entries before it runs.
		/// </summary>
		internal PenStyle[] seriesStyles;
		internal PenStyle[] bandStyles;
		private Action pendingAction;
		private BoundingBox titleBox;
		private BoundingBox xTitleBox;
		private BoundingBox currentScale;
		private System.Drawing.Color[] seriesColors;
		private int[] seriesIndices;
		private double[] cursorXValues;
		private double[] cursorYValues;
		private System.Drawing.Bitmap plotBitmap;
		private System.Drawing.Bitmap backBuffer;
		/// <summary>
		/// The new modifier hides the inherited Control.Layout event, so inside this class the name
		/// Layout refers to this PlotCell.
		/// </summary>
		internal new PlotCell Layout;
		internal PlotCell Layout2;
		private DataCurves Curves;
		private ToleranceCurves toleranceCurves;
		private DataBitmaps dataBitmaps;
		private Cursors cursorSet;
		private HitTestCollection legendEntries;
		private Legend legend;
		private ErrorCode lastError;
		private string UnitSymbol;
		private string[] NumberFormats;
		private string[] cursorTextLines;
		private string[] cursorTexts;
		private string footer;
		private System.Drawing.Rectangle plotArea;
		private System.Drawing.Rectangle edgeInsets;
		private bool isDirty;
		private bool[] seriesVisible;
		private int activeSeries;
		/// <summary>
		/// Each slot is an untyped ArrayList, so whatever is read back from it needs a cast.
		/// </summary>
		private ArrayList[] scaleHistory;
		private bool keepZoomStack;
		private System.Drawing.Rectangle SelectionRect;
		private bool isDragging;
		private bool frameDrawn;
		private bool cursorModeActive;
		private System.Drawing.Point lastMousePosition;
		private PenStyles penStyles;
		internal TextDescriptor XTitleText;
		internal TextDescriptor XNumbersText;
		internal TextDescriptor TitleText;
		internal TextDescriptor XUnitText;
		internal TextDescriptor LegendEntryText;
		internal TextDescriptor MarkerText;
		internal TextDescriptor InfoText;
		internal TextDescriptor LegendText;
		internal TextDescriptor[] YUnitTexts;
		internal TextDescriptor[] YNumbersTexts;
		internal TextDescriptor[] YTitleTexts;
		private ScaleChangedEventHandler scaleChanged;
		private CursorMovedEventHandler cursorMoved;
		private ExecutingUserActionEventHandler executingUserAction;
		private ExecutedUserActionEventHandler executedUserAction;
		private CursorToggledEventHandler cursorToggled;
		private CursorModeChangedEventHandler cursorModeChanged;
		private NeedCursorTextEventHandler needCursorText;
		private NeedCursorDeltaTextEventHandler needCursorDeltaText;
		private EnterLegendRectangleEventHandler enterLegendRectangle;
		private EnterMarkerRectangleEventHandler enterMarkerRectangle;
		private ErrorEventHandler errorHandler;
		private TimerEventHandler timerHandler;
		private AutoScaleEventHandler autoScale;
		private DrawEventHandler draw;

		/// <summary>
		/// With MethodImplOptions.Synchronized, each add and remove below locks the control
		/// instance. Two threads that change the same handler list at once therefore cannot
		/// overwrite each other's delegate combination. The same pattern repeats for every event
		/// that follows.
		/// </summary>
		public event ScaleChangedEventHandler ScaleChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { scaleChanged += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { scaleChanged -= value; }
		}

		public event CursorMovedEventHandler CursorMoved
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { cursorMoved += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { cursorMoved -= value; }
		}

		public event ExecutingUserActionEventHandler ExecutingUserAction
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { executingUserAction += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { executingUserAction -= value; }
		}

		public event ExecutedUserActionEventHandler ExecutedUserAction
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { executedUserAction += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { executedUserAction -= value; }
		}

		public event CursorToggledEventHandler CursorToggled
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { cursorToggled += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { cursorToggled -= value; }
		}

		public event CursorModeChangedEventHandler CursorModeChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { cursorModeChanged += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { cursorModeChanged -= value; }
		}

		public event NeedCursorTextEventHandler NeedCursorText
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { needCursorText += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { needCursorText -= value; }
		}

		public event NeedCursorDeltaTextEventHandler NeedCursorDeltaText
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { needCursorDeltaText += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { needCursorDeltaText -= value; }
		}

		public event EnterLegendRectangleEventHandler EnterLegendRectangle
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { enterLegendRectangle += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { enterLegendRectangle -= value; }
		}

		public event EnterMarkerRectangleEventHandler EnterMarkerRectangle
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { enterMarkerRectangle += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { enterMarkerRectangle -= value; }
		}

		public event ErrorEventHandler ErrorEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { errorHandler += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { errorHandler -= value; }
		}

		public event TimerEventHandler TimerEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { timerHandler += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { timerHandler -= value; }
		}

		public event AutoScaleEventHandler AutoScaleEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { autoScale += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { autoScale -= value; }
		}

		public event DrawEventHandler DrawEvent
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { draw += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { draw -= value; }
		}

		/// <summary>
		/// The license is released whatever the disposing flag says. Components are disposed only
		/// on an explicit Dispose call, because during finalization the objects they own may
		/// already have been collected.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (license != null)
			{
				license.Dispose();
				license = null;
			}
			if (refreshTimer != null)
				refreshTimer.Enable = false;
			if (disposing && components != null)
			{
				components.Dispose();
			}
			// The base call comes last, so the window handle still exists while the members above
			// are torn down.
			base.Dispose(disposing);
		}

		private static void TimerTick(object state)
		{
			// The state object is the control itself, handed over when the timer was set up with
			// this callback.
			DynaPlot plot = (DynaPlot)state;
			// The tick runs on a thread-pool thread; TimerEvent handlers change curves and controls,
			// so the event is raised on the UI thread. A tick that comes while the last one still
			// waits there is dropped.
			if (plot.timerTickQueued || !plot.IsHandleCreated || plot.IsDisposed)
				return;
			// The flag is set before BeginInvoke, so a second tick that arrives while this one is
			// still being marshalled takes the early return.
			plot.timerTickQueued = true;
			try
			{
				// The delegate clears the flag before it calls OnTimer. A tick that comes during a
				// long OnTimer can therefore queue the next run instead of being dropped.
				plot.BeginInvoke(new System.Windows.Forms.MethodInvoker(delegate { plot.timerTickQueued = false; plot.OnTimer(); }));
			}
			catch (InvalidOperationException)
			{
				// BeginInvoke throws InvalidOperationException when the handle has gone between
				// the check and the call. Clearing the flag here keeps later ticks from being
				// blocked for good.
				plot.timerTickQueued = false;
			}
		}

		/// <summary>
		/// It is volatile because the thread-pool callback reads and writes it, while the UI-thread
		/// delegate also clears it.
		/// </summary>
		private volatile bool timerTickQueued;

		/// <summary>
		/// Legt die Defaulteigenschaften fest 
		/// </summary>
		/// <param name="StyleToUse">Defaultstil</param>
		public void SetStyle(StockStyle StyleToUse)
		{
			// Any value other than Paper, including unknown enum values, falls through to the
			// Scope scheme.
			switch (StyleToUse)
			{
				case StockStyle.Scope:
				default:
					ChartStyle.ConfigureBorder(4,30,BorderType.Plain,System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlLightLight),BorderType.FrameOut,System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ActiveCaption));
					Chart.Background.Color = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control);
					// Scope colours the Plot background black and leaves Layout's background as it
					// was. Paper does the opposite and sets Layout's background to white. InfoText
					// then picks up whatever Layout's background is at that point.
					Plot.Background.Color = System.Drawing.Color.Black;
					Layout.SetBorder(4,40,BorderType.FrameIn,System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlLightLight));
					// A chained assignment gives one colour to four pens. In Scope, primary,
					// secondary, series 0 and band 0 all become RGB(0,128,0).
					primaryStyle.Color = secondaryStyle.Color = seriesStyles[0].Color = bandStyles[0].Color = System.Drawing.Color.FromArgb(0,128,0);
					seriesStyles[1].Color = bandStyles[1].Color = System.Drawing.Color.FromArgb(0,0,192);
					LockPen.Color = System.Drawing.Color.FromArgb(255,0,0);
					CursorPen.Color = System.Drawing.Color.FromArgb(255,255,255);
					Layout2.SetBorder(1,20,BorderType.None,System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlLightLight));
					// This runs after Chart.Background has been set above, so Layout2 copies the
					// new chart colour rather than the old one.
					Layout2.Background.Color = Chart.Background.Color;
					Layout2.Background.Transparent = true;
					InfoText.textColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ActiveCaptionText);
					InfoText.BackgroundColor = Layout.Background.Color;
					// The curve pen list is emptied and refilled with nine solid one-pixel pens.
					// Pens are passed the shared Context handler.
					Curves.PenStyles.Clear();
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(0,255,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(0,0,255),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(255,255,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(0,255,255),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(128,128,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(255,0,255),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(0,192,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(0,0,128),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(128,0,128),LineStyle.Solid,1, Context));
					// The tolerance curves get a single pen, which is yellow in Scope and a darker
					// yellow, RGB(192,192,0), in Paper.
					toleranceCurves.PenStyles.Clear();
					toleranceCurves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(255,255,0),LineStyle.Solid,1, Context));
					break;
				case StockStyle.Paper :
					// Paper differs from Scope only in its outer border type, Plain here instead
					// of FrameOut. The first four arguments are the same.
					ChartStyle.ConfigureBorder(4,30,BorderType.Plain,System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlLightLight),BorderType.Plain,System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ActiveCaption));

					Chart.Background.Color = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.ControlLightLight);
					Layout.Background.Color = System.Drawing.Color.FromArgb(255,255,255);
					Layout.SetBorder(1,20,BorderType.Plain,System.Drawing.Color.Black);
					primaryStyle.Color = secondaryStyle.Color = seriesStyles[0].Color = bandStyles[0].Color = System.Drawing.Color.Black;
					seriesStyles[1].Color = bandStyles[1].Color = System.Drawing.Color.Black;
					LockPen.Color = System.Drawing.Color.FromArgb(255,0,0);
					CursorPen.Color = System.Drawing.Color.FromArgb(0,0,255);
					Layout2.SetBorder(1,20,BorderType.Plain,System.Drawing.Color.Black);
					Layout2.Background.Color = Chart.Background.Color;
					Layout2.Background.Transparent = true;
					InfoText.textColor = System.Drawing.Color.Black;
					InfoText.BackgroundColor = Layout.Background.Color;
					Curves.PenStyles.Clear();
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(0,128,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(0,0,128),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(128,128,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(0,64,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(0,128,128),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(64,64,0),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(128,0,128),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(0,0,64),LineStyle.Solid,1, Context));
					Curves.PenStyles.Add(new PenStyle (System.Drawing.Color.FromArgb(64,0,64),LineStyle.Solid,1, Context));
					toleranceCurves.PenStyles.Clear();
					toleranceCurves.PenStyles.Add(new PenStyle(System.Drawing.Color.FromArgb(192, 192, 0),LineStyle.Solid,1, Context));
					break;
			}
			// Invalidate only schedules a repaint, so the scheme shows on the next paint rather
			// than right away.
			Invalidate();
			// ReplaceOnAdd is switched on only after both pen lists have been rebuilt, so the
			// Clear and Add calls above run under whatever mode the lists had before.
			Curves.PenStyles.ReplaceOnAdd = true;
			toleranceCurves.PenStyles.ReplaceOnAdd = true;
		}

		/// <summary>
		/// The getter builds a new Guid from fixed arguments each time, so every call returns an
		/// equal value.
		/// </summary>
		internal static Guid ComponentId
		{
			get
			{
				return new Guid(1417691767u, 40306, 17791, 173, 102, 146, 33, 6, 144, 9, 120);
			}
		}

		internal static Guid ControlTypeId
		{
			get
			{
				return new Guid(975139453, 11949, 20324, 166, 12, 26, 56, 198, 211, 6, 106);
			}
		}

		/// <summary>
		/// With Content visibility, the designer writes out the members of the returned object
		/// rather than a new instance. This suits a getter-only property whose object the control
		/// owns.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Properties Properties
		{
			get
			{
				return plotProperties;
			}
		}

		public Version Version
		{
			get
			{
				// The executing assembly is the one that holds this getter, so this reports the
				// control library's version, not the host application's.
				return Assembly.GetExecutingAssembly().GetName().Version;
			}
		}

		/// <summary>
		/// Browsable(false) keeps Chart out of the property grid, while Content visibility still
		/// lets the designer save its settings.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Browsable(false)]
		public Chart Chart
		{
			get
			{
				return chart;
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Browsable(false)]
		public Plot Plot
		{
			get
			{
				return plot;
			}
		}

		/// <summary>
		/// Like Chart and Plot, Markers is hidden from the property grid but its contents are saved
		/// by the designer.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Markers Markers
		{
			get
			{
				return markers;
			}
		}
	}
}
