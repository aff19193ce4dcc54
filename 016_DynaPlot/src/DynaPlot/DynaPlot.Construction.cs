/*
 * Builds a ready chart. It first creates one change handler, Context, and hands it to the styles,
 * layout cells, labels, pens and collections, so a change in any of them goes to RedrawIfNeeded.
 * It then creates the axes, switches, curve and cursor sets, pens, timer and scale state. After
 * all parts exist, it applies the Scope style and subscribes the paint, resize, key and mouse
 * handlers.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		/// <summary>
		/// First entry of every skin file; LoadSkin refuses a file that does not start with it.
		/// </summary>
		internal static readonly string SkinSignature = "DynaPlot skin 1";

		/// <summary>
		/// Creates the chart with all its parts, the Scope style and valid axis ranges.
		/// </summary>
		public DynaPlot()
		{
			// Context must exist before every part below that takes it, since each part receives
			// this one handler at construction.
			Context = new BoolChangedHandler(RedrawIfNeeded);
			license = System.ComponentModel.LicenseManager.Validate(typeof(DynaPlot), this);
			components = new System.ComponentModel.Container();

			ChartStyle = new PlotFrame(Context);
			Layout = new PlotCell(Context);
			Layout2 = new PlotCell(Context);
			chart = new Chart(this);
			plot = new Plot(this);
			AxesPart = new Axes(this);
			plotProperties = new Properties(this);
			actionController = new ActionState(this);

			axisLabels = new Labels(Context);
			// labelSets[0] goes to YAxes[0] (Y) and labelSets[1] to YAxes[1] (Y1). The X axis
			// keeps its own axisLabels.
			labelSets = new Labels[] { new Labels(Context), new Labels(Context) };
			XAxis = new Axis(actionController, AxisType.X, axisLabels, this);
			YAxes = new Axis[] { new Axis(actionController, AxisType.Y, labelSets[0], this), new Axis(actionController, AxisType.Y1, labelSets[1], this) };
			// The defaults that Axis.StringFrom/StringTo declare, which designer code leaves out.
			XAxis.StringFrom = YAxes[0].StringFrom = YAxes[1].StringFrom = "-1.1";
			XAxis.StringTo = YAxes[0].StringTo = YAxes[1].StringTo = "21";
			ActiveAxis = new ActiveYAxis(Context);
			// Both switches start off and report changes through SetSwitchState.
			BitmapModeSwitch = new ToggleSwitch(false, SetSwitchState);
			legendSwitch = new ToggleSwitch(false, SetSwitchState);
			legendEntries = new HitTestCollection();
			legend = new Legend(legendEntries, legendSwitch);

			// InitializeTexts runs before Markers is built, because Markers is handed MarkerText.
			InitializeTexts();
			markers = new Markers(MarkerText, Context);
			Curves = new DataCurves(actionController, Context, UpdateCurve, SetSwitchState);
			toleranceCurves = new ToleranceCurves(actionController, Context, UpdateCurve, SetSwitchState);
			dataBitmaps = new DataBitmaps(Context, SetSwitchState);
			cursorSet = new Cursors(SetSwitchState, SetActiveCursorIndex, Context, SetCursorLock, MoveCursorTo);

			primaryStyle = new PenStyle(Color.Green, LineStyle.Solid, 1, Context);
			secondaryStyle = new PenStyle(Color.Green, LineStyle.Dot, 1, Context);
			seriesStyles = new PenStyle[] { new PenStyle(Color.Green, LineStyle.Solid, 1, Context), new PenStyle(Color.Blue, LineStyle.Solid, 1, Context) };
			bandStyles = new PenStyle[] { new PenStyle(Color.Green, LineStyle.Dot, 1, Context), new PenStyle(Color.Blue, LineStyle.Dot, 1, Context) };
			LockPen = new PenStyle(Color.Red, LineStyle.Solid, 1, Context);
			CursorPen = new PenStyle(Color.White, LineStyle.Solid, 1, Context);

			pendingAction = new Action(ExecuteAction);
			refreshTimer = new Timer(TimerTick, this);
			scaleHistory = new ArrayList[] { new ArrayList(), new ArrayList() };
			currentScale = new BoundingBox();
			// The cursor code uses two cursors, cursorStates[0] and [1], so these arrays have two
			// slots. cursorTextLines has three: first cursor, second cursor, and their delta.
			cursorXValues = new double[2];
			cursorYValues = new double[2];
			cursorTextLines = new string[3];
			NumberFormats = new string[] { "0.0", "0.0" };
			UnitSymbol = "0.0";

			// The Scope style is applied only once every part exists. With UserPaint the control
			// paints itself, and AllPaintingInWmPaint drops the separate background erase.
			SetStyle(StockStyle.Scope);
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.Selectable, true);
			// Handlers are subscribed last, so none of them runs before construction is complete.
			Paint += HandlePaintRefresh;
			Resize += HandleRefreshEvent;
			KeyDown += HandleKeyDown;
			KeyUp += HandleKeyUp;
			MouseLeave += HandleMouseLeave;
			MouseDown += HandleMouseDown;
			MouseUp += HandleMouseUp;
			MouseMove += HandleMouseMove;
			MouseWheel += HandleMouseWheel;
		}




	}
}
