using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region Layout and drawing of a frame
		/// <summary>
		/// Most ticks an axis can get from the tick generators.
		/// </summary>
		private const int MaxTickCount = 128;

		/// <summary>
		/// Lays out one frame (texts, margins, plot cell, labels) and draws everything of it that
		/// does not move: plot cell, grid, tick marks, numbers, titles, units, bitmaps and legend.
		/// </summary>
		private void DrawAxes(Graphics g, Rectangle clientRect)
		{
			int i;
			// The inner rectangle depends on Focused, so the same client rectangle can give a
			// different layout with and without focus; edgeInsets keeps it for the label placement
			// in DrawNumbers.
			Rectangle inner = ChartStyle.GetInnerRectangle(clientRect, this.Focused);
			edgeInsets = inner;
			// size is the shorter side of inner, and gap, tick, cursor size and pen widths all
			// scale with it; for a 600x400 inner rectangle, size is 400, gap is max(2, 4) = 4 and
			// tick is max(3, 6) = 6.
			int size = DrawingUtils.minint(inner.Width, inner.Height);
			LayoutTexts(inner, 1.0);
			cursorSet.UpdateComputedSize(size);

			int gap = DrawingUtils.maxint(2, size / 100);
			int tick = DrawingUtils.maxint(3, size / 60);
			bool[] yShown = new bool[] { YAxes[0].Visible, YAxes[1].Visible };

			// tick values, number formats and the labels of the automatic annotations
			BuildAxisLabels(XAxis, axisLabels, -1, inner.Width, DrawingUtils.maxint(60, inner.Width / 10));
			// Each Y axis gets at least 30 pixels per tick, or a tenth of the height if that is
			// larger; the X axis call above uses 60 pixels or a tenth of the width.
			for (i = 0; i < 2; i++)
				BuildAxisLabels(YAxes[i], labelSets[i], i, inner.Height, DrawingUtils.maxint(30, inner.Height / 10));

			// sizes of the texts around the plot
			Size caption = PrepareText(g, TitleText, TitleText.Text);
			Size xText = PrepareText(g, XTitleText, XTitleText.Text);
			Size xUnit = PrepareText(g, XUnitText, XUnitText.Text);
			Size[] yText = new Size[2];
			Size[] yUnit = new Size[2];
			Size[] yNumbers = new Size[2];
			for (i = 0; i < 2; i++)
			{
				// A hidden Y axis gets empty sizes for its title, unit and numbers, so it adds
				// nothing to the margins below.
				yText[i] = yShown[i] ? PrepareText(g, YTitleTexts[i], YTitleTexts[i].Text) : Size.Empty;
				yUnit[i] = yShown[i] ? PrepareText(g, YUnitTexts[i], YUnitTexts[i].Text) : Size.Empty;
				yNumbers[i] = yShown[i] ? MeasureLabels(g, YNumbersTexts[i], labelSets[i]) : Size.Empty;
			}
			Size xNumbers = XAxis.Visible ? MeasureLabels(g, XNumbersText, axisLabels) : Size.Empty;

			// margins between the inner chart rectangle and the plot cell
			int[] margin = new int[4];
			// Half the height of axis 0's numbers is added because Y labels are centred on their
			// tick (see DrawNumbers), so a label at the very top would otherwise stick out above
			// the cell.
			margin[(int)Edge.Top] = DrawingUtils.maxint(DrawingUtils.maxint(caption.Height, yUnit[0].Height), yUnit[1].Height) + gap + yNumbers[0].Height / 2;
			// Tick length and number height count only when X numbers exist; a hidden X axis
			// leaves just the title or unit plus two gaps.
			margin[(int)Edge.Bottom] = (xNumbers.Height > 0 ? tick + xNumbers.Height : 0) + DrawingUtils.maxint(xText.Height, xUnit.Height) + 2 * gap;
			for (i = 0; i < 2; i++)
			{
				// For example, numbers 40 wide, tick 6, gap 4 and a title 12 wide give 6 + 40 + 4
				// + 12 + 8 = 70 pixels.
				int width = (yNumbers[i].Width > 0 ? tick + yNumbers[i].Width + gap : 0) + yText[i].Width + 2 * gap;
				// Centre-aligned X labels overhang half their width on both sides; otherwise a
				// label starts at its tick and runs right, so only the right side needs its full
				// width. The side margin takes the larger of this and the Y width.
				int halfLabel = XAxis.LabelsCenterAligned ? xNumbers.Width / 2 + gap : (i == 0 ? gap : xNumbers.Width + gap);
				margin[i == 0 ? (int)Edge.Left : (int)Edge.Right] = DrawingUtils.maxint(width, halfLabel);
			}

			// the legend takes a column at the right
			Rectangle legendRect = Rectangle.Empty;
			Point[] legendPoints = null;
			byte[] legendOrder = null;
			legendEntries.Clear();
			if (legendSwitch.IsOn())
				legendRect = LayoutLegend(g, inner, gap, ref legendPoints, ref legendOrder);
			// The legend column is added to the right margin after the label widths, so it is
			// always extra space beyond them.
			margin[(int)Edge.Right] += legendRect.Width;

			for (i = 0; i < 4; i++)
			{
				// ApplyAxisEdge receives the computed margin before it is raised to the configured
				// minimum in Chart.MarginWidth.
				ApplyAxisEdge((Edge)i, margin[i]);
				margin[i] = DrawingUtils.maxint(margin[i], Chart.MarginWidth[(Edge)i]);
			}

			// the plot cell and the area inside its border
			Layout.Bounds = inner;
			Layout.SetLeftAnchor(PlotCell.AnchorMode.LLRR, margin[(int)Edge.Left], PlotCell.SizeUnit.PIXEL, margin[(int)Edge.Right], PlotCell.SizeUnit.PIXEL);
			Layout.SetTopAnchor(PlotCell.AnchorMode.LLRR, margin[(int)Edge.Top], PlotCell.SizeUnit.PIXEL, margin[(int)Edge.Bottom], PlotCell.SizeUnit.PIXEL);
			Layout.Recalculate();
			// plotArea is the cell minus its border; grid, ticks, numbers and the pixel
			// conversions below all use it, so this must precede them.
			plotArea = Layout.InsetByBorder(Layout.GetRectangle());

			if (legendRect.Width > 0)
			{
				Layout2.Bounds = inner;
				Layout2.SetLeftAnchor(PlotCell.AnchorMode.RRW, gap, PlotCell.SizeUnit.PIXEL, legendRect.Width - gap, PlotCell.SizeUnit.PIXEL);
				// The legend cell's top is offset so that it lines up with the plot cell's top,
				// which is why Layout is recalculated before this.
				Layout2.SetTopAnchor(PlotCell.AnchorMode.LLW, Layout.GetTop() - inner.Top, PlotCell.SizeUnit.PIXEL, legendRect.Height, PlotCell.SizeUnit.PIXEL);
				Layout2.fallbackColor = Chart.Background.Color;
				Layout2.Paint(g, 600);
			}
			Layout.Paint(g, 600);
			// Curves drawn here come before the grid lines, so the grid is painted over them.
			DrawCurvesBehindGrid(g, false);

			// Grid and tick marks use the plotArea just set.
			DrawGridAndTicks(g, size, tick, yShown);
			DrawNumbers(g, tick, gap, yShown);
			DrawActiveAxisHighlight(g, tick, gap, yNumbers, yShown);

			// titles and units
			if (caption.Height > 0)
				DrawTitle(g, inner.Top + gap / 2, inner.Left, inner.Right);
			if (xText.Height > 0)
				DrawXTitle(g, inner.Bottom - gap);
			if (xUnit.Height > 0)
				DrawXUnit(g, plotArea.Right, inner.Bottom - gap);
			if (yText[0].Width > 0)
				DrawYTitle(g, inner.Left + gap, 0);
			if (yText[1].Width > 0)
				DrawYTitle(g, inner.Right - legendRect.Width - gap - YTitleTexts[1].Location.X, 1);
			if (yUnit[0].Height > 0)
				DrawYUnit(g, inner.Top + gap / 2, inner.Left + gap, 0);
			if (yUnit[1].Height > 0)
				DrawYUnit(g, inner.Top + gap / 2, Layout.GetRight() - yUnit[1].Width, 1);

			DrawBitmaps(g);

			if (legendRect.Width > 0)
			{
				// LayoutLegend returned row offsets relative to the legend; here they are moved
				// into the legend cell, gap pixels from its left edge.
				for (i = 0; i < legendPoints.Length; i++)
					legendPoints[i].X = Layout2.GetLeft() + gap;
				for (i = 0; i < legendPoints.Length; i++)
					legendPoints[i].Y += Layout2.GetTop();
				DrawLegend(legendPoints, legendOrder, g);
			}
		}

		/// <summary>
		/// Fills the labels of an axis whose annotation is generated (Auto, DateTime,
		/// Engineering) and sets the number format of that axis; Custom labels are left as they
		/// are, None leaves the axis without labels.
		/// </summary>
		private void BuildAxisLabels(Axis axis, Labels labels, int axisIndex, int pixels, int pixelsPerTick)
		{
			double[] ticks = new double[MaxTickCount];
			int n;
			bool log = axis.ScaleType == ScaleType.Log;
			bool reversed = axis.From > axis.To;

			// Generated labels are removed from the end backwards, so RemoveAt does not shift
			// labels that have not been checked yet.
			if (axis.Annotation == AnnotationType.Custom)
			{
				// Labels generated before the switch to Custom go; the program's own labels stay.
				for (int k = labels.Count - 1; k >= 0; k--)
					if (labels[k].Generated)
						labels.RemoveAt(k);
				return;
			}
			// Every non-Custom annotation rebuilds its labels from scratch on each frame.
			labels.Clear();
			if (axis.Annotation == AnnotationType.None)
				return;

			// DateTime ticks take precedence even on a log axis; only the linear generator is told
			// whether the axis runs reversed.
			if (axis.Annotation == AnnotationType.DateTime)
				n = GenerateDateTicks(axis.From, axis.To, 0, pixels, pixelsPerTick, false, ticks);
			else if (log)
				n = GenerateDecadeTicks(axis.From, axis.To, ticks);
			else
				n = GenerateTickValues(axis.From, axis.To, 0, pixels, pixelsPerTick, reversed, ticks);

			string format;
			if (axis.Annotation == AnnotationType.Engineering)
				format = "";
			else if (log)
				format = FormatTickLabel(DrawingUtils.minF(axis.From, axis.To), DrawingUtils.maxF(axis.From, axis.To), true);
			else
				format = FormatTickLabelWithPrecision(axis.From, axis.To, false, DrawingUtils.maxint(1, n - 1));
			// axisIndex -1 marks the X axis, whose format goes to UnitSymbol; Y formats go to
			// NumberFormats.
			if (axisIndex < 0)
				UnitSymbol = format;
			else
				NumberFormats[axisIndex] = format;

			for (int i = 0; i < n && i < MaxTickCount; i++)
			{
				string text = (axisIndex < 0) ? FormatXLabel(ticks[i]) : FormatYLabel(ticks[i], axisIndex, false);
				Label label = new Label(text, ticks[i], GridLine.Major, TickMark.Medium, false);
				// The Generated mark is what lets the Custom branch above tell these labels from
				// the program's own.
				label.Generated = true;
				labels.AddItem(label);
			}
		}

		/// <summary>
		/// Ticks of a logarithmic axis: every power of ten inside the range.
		/// </summary>
		private static int GenerateDecadeTicks(double from, double to, double[] ticks)
		{
			// Sorting the ends lets reversed axes work too.
			double low = Math.Min(from, to);
			double high = Math.Max(from, to);
			int n = 0;
			// The 1e-9 slack keeps an end that is an exact power of ten; for example, 0.05 to 2000
			// gives exponents -1 to 3, so the ticks are 0.1, 1, 10, 100 and 1000.
			for (int e = (int)Math.Ceiling(Math.Log10(low) - 1e-9); e <= (int)Math.Floor(Math.Log10(high) + 1e-9) && n < ticks.Length; e++)
				ticks[n++] = Math.Pow(10, e);
			return n;
		}

		/// <summary>
		/// Builds the layout of a text for one string; returns the size of its frame, or empty
		/// when the text is hidden or has nothing to show.
		/// </summary>
		private Size PrepareText(Graphics g, TextDescriptor text, string sample)
		{
			// Whitespace-only text counts as empty; callers test the returned Height or Width
			// against zero to skip drawing.
			if (!text.Visible || sample == null || sample.Trim().Length == 0)
				return Size.Empty;
			text.BuildLayout(g, sample, sample, sample);
			text.ComputeLocation();
			return text.GetFramingRect().Size;
		}

		/// <summary>
		/// Widest and highest label of a set in the font of its numbers text (empty when that
		/// text is hidden); the text is laid out for one line.
		/// </summary>
		private Size MeasureLabels(Graphics g, TextDescriptor text, Labels labels)
		{
			Size result = Size.Empty;
			if (!text.Visible || labels.Count == 0)
				return result;
			// The layout is built from the sample "0" only to set up the text; each label's real
			// size is measured below.
			text.BuildLayout(g, "0", "0", "0");
			text.ComputeLocation();
			for (int i = 0; i < labels.Count; i++)
			{
				// A null label text is measured as an empty string.
				SizeF s = DrawingUtils.MeasureMultilineText(g, labels[i].Text ?? "", text.Font);
				result.Width = DrawingUtils.maxint(result.Width, (int)Math.Ceiling(s.Width));
				result.Height = DrawingUtils.maxint(result.Height, (int)Math.Ceiling(s.Height));
			}
			return result;
		}

		/// <summary>
		/// With tick 6, Short gives 3, Medium 6 and Long 12; any other mark gives 0, and no tick is
		/// drawn for it.
		/// </summary>
		private static int TickLength(TickMark mark, int tick)
		{
			switch (mark)
			{
				case TickMark.Short: return tick / 2;
				case TickMark.Medium: return tick;
				case TickMark.Long: return tick * 2;
			}
			return 0;
		}

		/// <summary>
		/// Grid lines inside the plot (clipped to it) and tick marks outside it, for every label.
		/// </summary>
		private void DrawGridAndTicks(Graphics g, int size, int tick, bool[] yShown)
		{
			int i;
			// The clip is saved and restored so grid lines stay inside plotArea while the tick
			// marks drawn afterwards can lie outside it.
			Region oldClip = g.Clip;
			g.Clip = new Region(plotArea);

			if (XAxis.Visible)
				DrawGridLines(g, XAxis, axisLabels, Plot.Pens.XMajor, Plot.Pens.XMinor, size, true, 0);
			// Grid lines come from one Y axis only: axis 1 when it is active and shown, otherwise
			// axis 0.
			int gridAxis = (yShown[ActiveAxis.Index == 1 ? 1 : 0]) ? (ActiveAxis.Index == 1 ? 1 : 0) : 0;
			if (yShown[gridAxis])
				DrawGridLines(g, YAxes[gridAxis], labelSets[gridAxis],
					gridAxis == 0 ? Plot.Pens.YMajor : Plot.Pens.Y1Major,
					gridAxis == 0 ? Plot.Pens.YMinor : Plot.Pens.Y1Minor, size, false, gridAxis);
			g.Clip = oldClip;

			if (XAxis.Visible)
			{
				Pen pen = new Pen(XNumbersText.TextColor);
				for (i = 0; i < axisLabels.Count; i++)
				{
					int x = XToPixel(axisLabels[i].Position);
					// X ticks outside the half-open span from plotArea.Left to plotArea.Right are
					// skipped.
					if (x < plotArea.Left || x >= plotArea.Right)
						continue;
					int length = TickLength(axisLabels[i].TickMark, tick);
					if (length > 0)
						DrawAxisTicks(g, pen, x, length, Layout.GetBottom());
				}
			}
			for (int axis = 0; axis < 2; axis++)
			{
				if (!yShown[axis])
					continue;
				Pen pen = new Pen(YNumbersTexts[axis].TextColor);
				for (i = 0; i < labelSets[axis].Count; i++)
				{
					int y = YToPixel(labelSets[axis][i].Position, axis);
					if (y < plotArea.Top || y > plotArea.Bottom)
						continue;
					int length = TickLength(labelSets[axis][i].TickMark, tick);
					if (length > 0)
						DrawTickMarks(g, pen, length, y, axis);
				}
			}
		}

		private void DrawGridLines(Graphics g, Axis axis, Labels labels, PenStyle major, PenStyle minor, int size, bool isX, int axisIndex)
		{
			if (axis.GridType == GridType.None)
				return;
			Pen majorPen = major.CreatePen(size, 1.0, false);
			Pen minorPen = minor.CreatePen(size, 1.0, false);
			// For the Axes grid type, only the zero line is drawn, and only on a linear axis whose
			// range contains 0.
			if (axis.GridType == GridType.Axes)
			{
				// only the zero lines
				double low = DrawingUtils.minF(axis.From, axis.To);
				double high = DrawingUtils.maxF(axis.From, axis.To);
				if (axis.ScaleType == ScaleType.Lin && low <= 0 && high >= 0)
				{
					if (isX)
						DrawingUtils.DrawSegment(g, majorPen, XToPixel(0), plotArea.Top, XToPixel(0), plotArea.Bottom);
					else
						DrawingUtils.DrawSegment(g, majorPen, plotArea.Left, YToPixel(0, axisIndex), plotArea.Right, YToPixel(0, axisIndex));
				}
				return;
			}
			for (int i = 0; i < labels.Count; i++)
			{
				// Labels whose gridline is neither Major nor Minor get no line.
				Pen pen = labels[i].Gridline == GridLine.Major ? majorPen : labels[i].Gridline == GridLine.Minor ? minorPen : null;
				if (pen == null)
					continue;
				if (isX)
				{
					int x = XToPixel(labels[i].Position);
					DrawingUtils.DrawSegment(g, pen, x, plotArea.Top, x, plotArea.Bottom);
				}
				else
				{
					int y = YToPixel(labels[i].Position, axisIndex);
					DrawingUtils.DrawSegment(g, pen, plotArea.Left, y, plotArea.Right, y);
				}
			}
		}

		/// <summary>
		/// Draws the numbers (label texts) of the visible axes where the placement lets them fit.
		/// </summary>
		private void DrawNumbers(Graphics g, int tick, int gap, bool[] yShown)
		{
			// placed is handed to the placing methods, and its indexes are then drawn; the same
			// list serves the X axis and both Y axes.
			ArrayList placed = new ArrayList();
			ArrayList lines = new ArrayList();
			char[] separators = new char[] { '\n', '\r', '\0' };
			int i, j;

			if (XAxis.Visible && XNumbersText.Visible && axisLabels.Count > 0)
			{
				PlaceXLabels(g, new PixelRange(edgeInsets.Left, edgeInsets.Right), placed);
				// Multi-line X labels are stacked downward from just below the tick marks, each
				// line advancing y by its own height.
				int top = Layout.GetBottom() + tick + gap / 2;
				foreach (int index in placed)
				{
					Label label = axisLabels[index];
					DrawingUtils.SplitIntoList(label.Text ?? "", lines, separators);
					int x = XToPixel(label.Position);
					int y = top;
					for (j = 0; j < lines.Count; j++)
					{
						SizeF s = g.MeasureString((string)lines[j], XNumbersText.Font);
						// Centre-aligned labels are shifted left by half the line width; otherwise
						// each line starts at the tick.
						int lx = XAxis.LabelsCenterAligned ? x - (int)s.Width / 2 : x;
						XNumbersText.Draw(lx, y + (int)s.Height / 2, (string)lines[j], g);
						y += (int)s.Height;
					}
				}
			}

			for (int axis = 0; axis < 2; axis++)
			{
				if (!yShown[axis] || !YNumbersTexts[axis].Visible || labelSets[axis].Count == 0)
					continue;
				PlaceAxisLabels(axis, g, new PixelRange(edgeInsets.Bottom, edgeInsets.Top), placed);
				foreach (int index in placed)
				{
					Label label = labelSets[axis][index];
					DrawingUtils.SplitIntoList(label.Text ?? "", lines, separators);
					int y = YToPixel(label.Position, axis);
					SizeF all = DrawingUtils.MeasureMultilineText(g, label.Text ?? "", YNumbersTexts[axis].Font);
					// Starting half the whole block's height above the tick centres a multi-line
					// label on it.
					y -= (int)all.Height / 2;
					for (j = 0; j < lines.Count; j++)
					{
						SizeF s = g.MeasureString((string)lines[j], YNumbersTexts[axis].Font);
						// Axis 0 numbers end just left of the ticks on the left side; axis 1
						// numbers start just right of the ticks on the right side.
						int x = (axis == 0) ? Layout.GetLeft() - tick - gap / 2 - (int)s.Width : Layout.GetRight() + tick + gap / 2;
						YNumbersTexts[axis].Draw(x, y + (int)s.Height / 2, (string)lines[j], g);
						y += (int)s.Height;
					}
				}
			}
		}

		/// <summary>
		/// Frames the numbers of the active Y axis when both Y axes are shown.
		/// </summary>
		private void DrawActiveAxisHighlight(Graphics g, int tick, int gap, Size[] yNumbers, bool[] yShown)
		{
			if (!ActiveAxis.HighlightBorderVisible || !yShown[0] || !yShown[1])
				return;
			// Any active index other than 1 is framed as axis 0.
			int axis = ActiveAxis.Index == 1 ? 1 : 0;
			int width = yNumbers[axis].Width + tick + gap;
			int x = (axis == 0) ? Layout.GetLeft() - width : Layout.GetRight();
			Pen pen = new Pen(ActiveAxis.HighlightBorderColor, DrawingUtils.maxint(1, ActiveAxis.HighlightBorderWidth));
			// Width and height are reduced by one because DrawRectangle covers one pixel more than
			// the size it is given.
			g.DrawRectangle(pen, x, Layout.GetTop(), width - 1, Layout.GetHeight() - 1);
		}

		/// <summary>
		/// Fills the legend with the curves, tolerance curves and bitmaps shown in it and works
		/// out the size of its column and the offsets of its rows.
		/// </summary>
		private Rectangle LayoutLegend(Graphics g, Rectangle inner, int gap, ref Point[] points, ref byte[] order)
		{
			int i;
			for (i = 0; i < Curves.Count; i++)
				if (Curves[i].Curve.DisplayInLegend != LegendMode.NoDisplay)
					legendEntries.AddHitItem(new LegendEntry(Curves[i], legendEntries.Count));
			for (i = 0; i < toleranceCurves.Count; i++)
				if (toleranceCurves[i].Curve.DisplayInLegend != LegendMode.NoDisplay)
					legendEntries.AddHitItem(new LegendEntry(toleranceCurves[i], legendEntries.Count));
			for (i = 0; i < dataBitmaps.Count; i++)
				if (dataBitmaps[i].DisplayInLegend != LegendMode.NoDisplay)
					legendEntries.AddHitItem(new LegendEntry(dataBitmaps[i], legendEntries.Count));
			if (legendEntries.Count == 0 || LegendEntryText.Font == null)
				return Rectangle.Empty;

			// Only the first 256 legend entries get rows.
			int count = DrawingUtils.minint(legendEntries.Count, 256);
			points = new Point[count];
			order = new byte[count];
			// The "WW" sample sets each row's height (sample height + 2) and the extra width; a
			// name 80 pixels wide with a 20-pixel sample needs 120.
			SizeF sample = DrawingUtils.MeasureMultilineText(g, "WW", LegendEntryText.Font);
			int width = 0;
			int y = gap;
			for (i = 0; i < count; i++)
			{
				order[i] = (byte)legendEntries[i].GetOrder();
				SizeF s = DrawingUtils.MeasureMultilineText(g, legendEntries[i].GetName() ?? "", LegendEntryText.Font);
				width = DrawingUtils.maxint(width, (int)(s.Width + 2 * sample.Width));
				points[i] = new Point(0, y);
				y += (int)sample.Height + 2;
			}
			// Only the size of this rectangle is used; the row positions are made absolute later
			// in DrawAxes.
			return new Rectangle(0, 0, width + 3 * gap, y + gap);
		}

		private void DrawLegendSelection(int index)
		{
			if (index < 0 || index >= legendEntries.Count || plotBitmap == null)
				return;
			// The frame is drawn into plotBitmap, not onto the screen, and is skipped when no
			// bitmap exists.
			Graphics g = Graphics.FromImage(plotBitmap);
			Rectangle r = legendEntries[index].Bounds;
			g.DrawRectangle(new Pen(LegendEntryText.TextColor), r.Left - 1, r.Top - 1, r.Width + 1, r.Height + 1);
			g.Dispose();
		}

		private void InvalidateLegendItem(int index)
		{
			if (index < 0 || index >= legendEntries.Count)
				return;
			Rectangle r = legendEntries[index].Bounds;
			// Inflating by 2 covers the selection frame, which DrawLegendSelection draws one pixel
			// outside the entry's bounds.
			r.Inflate(2, 2);
			Invalidate(r);
		}

		#endregion
	}
}
