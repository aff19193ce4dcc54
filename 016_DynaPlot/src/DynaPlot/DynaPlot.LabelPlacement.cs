/*
 * Decides which axis labels fit without overlapping, draws markers and cursor shapes, and reacts
 * to toggle switches. Both placement methods use one greedy scheme. A list of free pixel ranges
 * starts as a single span, priority labels are tried in a first pass and the rest in a second, and
 * each placed label splits the range it lands in, so later labels can only use the gaps on either
 * side. These methods draw nothing; they fill the caller's list with the indices of the labels
 * that fit. Marker drawing is clipped to the plot area and the previous clip is restored
 * afterwards.
 */
namespace DynaPlot
{
	using System;
	using System.Drawing;
	using System.Collections;
	using System.Windows.Forms;
	using System.Drawing.Printing;
	using System.Drawing.Drawing2D;

	public partial class DynaPlot : System.Windows.Forms.UserControl
	{
		#region Draw labels
		// *** General labels ***

		#region Draw bottom labels
		private void PlaceXLabels(Graphics graphics, DataSeries.PixelRange initialRange, ArrayList placedLabels)
		{
			int first = 0;
			int last = 0;
			int step;
			int left, right;
			int spacing;
			int pass;
			int label;
			int position;
			int width;
			int offset;
			int rangeIndex, nextIndex;
			bool fits;
			string text;
			DataSeries.PixelRange range, splitRange;
			System.Collections.ArrayList ranges;

			left = plotArea.Left;
			right = plotArea.Right;
			System.Drawing.Size tickSize = XNumbersText.GetTextSize();
			// Half of the tick text width is the gap kept clear on each side of a horizontal
			// label.
			spacing = tickSize.Width;
			// The list is cleared before the empty check, so a call with no labels returns an
			// empty list.
			placedLabels.Clear();
			if (axisLabels.Count == 0) return;

			ranges = new System.Collections.ArrayList();
			// Ranges stay ordered left to right, and each entry is a free horizontal pixel span.
			ranges.Insert(0, initialRange);
			FindLabelIndices(AxisType.X, ref first, ref last);
			// The walk may run upward or downward through the indices; last is moved one step past
			// the end so the loop's != test still visits the final index.
			step = (last >= first) ? 1 : -1;
			last = last + step;

			pass = 0;
			while (pass < 2)
			{
				// Each pass restarts at the leftmost range. In pass 0 only the initial range
				// exists, so there is no next range to move to.
				rangeIndex = 0;
				range = (DataSeries.PixelRange)ranges[rangeIndex];
				nextIndex = rangeIndex;
				if (pass == 0)
				{
					nextIndex = -1;
				}
				else
				{
					nextIndex++;
					if (nextIndex >= ranges.Count) nextIndex = -1;
				}

				// rangeIndex and range are not reset per label; because labels are walked along
				// the axis, the search resumes at the range that took the previous label.
				for (label = first; label != last; label += step)
				{
					// priority labels are placed in the first pass, the others in the second
					if ((pass == 0) && !axisLabels[label].Priority) continue;
					if ((pass == 1) && axisLabels[label].Priority) continue;

					position = XToPixel(axisLabels[label].Position);
					// Break rather than continue, because later labels are expected to lie further
					// right.
					if (position > right) break;
					if (position < left) continue;

					text = axisLabels[label].Text;
					SizeF textSize = DataSeries.DrawingUtils.MeasureMultilineText(graphics, text, XNumbersText.Font);
					width = (int)textSize.Width;
					offset = 0;
					// Centered labels start half their width left of their position; otherwise a
					// label starts at its position.
					if (XAxis.LabelsCenterAligned) offset = -width / 2;

					//see if the label fits into the current label space or one of the following
					while (position + offset >= range.m_nPixelLower + spacing / 2)
					{
						// With a positive sine the text extends right from its start, otherwise
						// left. The loop condition drops a label that starts before the current
						// range's lower bound plus half the spacing, since every later range lies
						// further right.
						if (XNumbersText.IsSinPositive())
						{
							fits = (position + offset + width + spacing / 2) <= range.m_nPixelUpper;
						}
						else
						{
							fits = ((position + offset - width) >= (range.m_nPixelLower + spacing / 2)) &&
								((position + offset + spacing / 2) <= range.m_nPixelUpper);
						}

						// A zero-width label is always accepted, but it still splits the range.
						if (fits || (width == 0))
						{
							placedLabels.Add(label);

							//split the label space area
							splitRange = new DataSeries.PixelRange(range);
							if (XNumbersText.IsSinPositive())
							{
								// Example: in range [0,500] with spacing 10, a centered label at
								// 100 with width 40 starts at 80. It fits because
								// 80+40+5=125<=500, leaving [0,80] and [120,500].
								range.m_nPixelUpper = DataSeries.DrawingUtils.minint(range.m_nPixelUpper, position + offset);
								splitRange.m_nPixelLower = DataSeries.DrawingUtils.maxint(range.m_nPixelLower, position + offset + width);
							}
							else
							{
								range.m_nPixelUpper = DataSeries.DrawingUtils.minint(range.m_nPixelUpper, position + offset - width);
								splitRange.m_nPixelLower = DataSeries.DrawingUtils.maxint(range.m_nPixelLower, position + offset);
							}
							ranges[rangeIndex] = range;
							ranges.Insert(rangeIndex + 1, splitRange);
							nextIndex = rangeIndex + 1;
							break;
						}

						// No range remains to the right, so the label is dropped.
						if (nextIndex == -1) break;
						rangeIndex = nextIndex;
						range = (DataSeries.PixelRange)ranges[nextIndex];
						nextIndex++;
						if (nextIndex >= ranges.Count) nextIndex = -1;
					}
				}
				pass++;
			}
		}
		#endregion

		#region Draw left and right labels
		private void PlaceAxisLabels(int axis, Graphics graphics, DataSeries.PixelRange initialRange, ArrayList placedLabels)
		{
			int first = 0;
			int last = 0;
			int step;
			int bottom, top;
			int spacing;
			int pass;
			int label;
			int position;
			int width;
			int rangeIndex, nextIndex;
			bool fits;
			string text;
			Labels labels;
			TextDescriptor title;
			DataSeries.PixelRange range, splitRange;
			System.Collections.ArrayList ranges;

			bottom = plotArea.Bottom;
			top = plotArea.Top;
			System.Drawing.Size titleSize = YNumbersTexts[axis].GetTextSize();
			// A quarter of the text height is the gap kept clear on each side of a vertical label.
			spacing = titleSize.Height;
			placedLabels.Clear();
			labels = labelSets[axis];
			if (labels.Count == 0) return; //exit method

			ranges = new System.Collections.ArrayList();
			ranges.Insert(0, initialRange);
			// Axis 0 maps to the Y axis, and any other axis maps to Y1.
			FindLabelIndices((axis == 0) ? AxisType.Y : AxisType.Y1, ref first, ref last);
			step = (last >= first) ? 1 : -1;
			last = last + step;
			title = YNumbersTexts[axis];

			pass = 0;
			while (pass < 2)
			{
				rangeIndex = 0;
				range = (DataSeries.PixelRange)ranges[rangeIndex];
				nextIndex = rangeIndex;
				if (pass == 0)
				{
					nextIndex = -1;
				}
				else
				{
					nextIndex++;
					if (nextIndex >= ranges.Count) nextIndex = -1;
				}

				for (label = first; label != last; label += step)
				{
					// priority labels are placed in the first pass, the others in the second
					if ((pass == 0) && !labels[label].Priority) continue;
					if ((pass == 1) && labels[label].Priority) continue;

					position = YToPixel(labels[label].Position, axis);
					// Pixel y grows downward, so a position above the top has passed the end of
					// the axis.
					if (position < top) break;
					if (position > bottom) continue;

					text = labels[label].Text;
					// the extent along the vertical axis
					width = title.MeasureRotatedHeight(text, graphics);

					//see if the label fits into the current label space or one of the following
					while (true)
					{
						if (title.IsCosPositive())
						{
							// Here m_nPixelLower is the bottom (larger) pixel and m_nPixelUpper
							// the top. Ranges run bottom to top, so a label lying below the
							// current range fits nowhere later.
							if (position > range.m_nPixelLower - spacing / 4) break;
							// Example: range lower 400, upper 0, spacing 20, width 16, position
							// 300. The check 300 > 5+16 passes, the range becomes 400..300 and the
							// split becomes 284..0.
							fits = position > (range.m_nPixelUpper + spacing / 4 + width);
						}
						else
						{
							if ((position + width) > range.m_nPixelLower - spacing / 4) break;
							fits = position > (range.m_nPixelUpper + spacing / 4);
						}

						if (fits || (width == 0))
						{
							placedLabels.Add(label);

							//split the label space area
							splitRange = new DataSeries.PixelRange(range);
							if (title.IsCosPositive())
							{
								// With a positive cosine the text extends upward by width from the
								// position; otherwise it extends downward.
								splitRange.m_nPixelLower = DataSeries.DrawingUtils.minint(range.m_nPixelLower, position - width);
								range.m_nPixelUpper = DataSeries.DrawingUtils.maxint(range.m_nPixelUpper, position);
							}
							else
							{
								splitRange.m_nPixelLower = DataSeries.DrawingUtils.minint(range.m_nPixelLower, position);
								range.m_nPixelUpper = DataSeries.DrawingUtils.maxint(range.m_nPixelUpper, position + width);
							}
							ranges[rangeIndex] = range;
							ranges.Insert(rangeIndex + 1, splitRange);
							nextIndex = rangeIndex + 1;
							break;
						}

						if (nextIndex == -1) break;
						rangeIndex = nextIndex;
						range = (DataSeries.PixelRange)ranges[nextIndex];
						nextIndex++;
						if (nextIndex >= ranges.Count) nextIndex = -1;
					}
				}
				pass++;
			}
		}
		#endregion
		#endregion

		#region Draw markers
		private void DrawMarkers(Graphics graphics)
		{
			int i;
			Region oldClip;
			Marker marker;
			TextDescriptor descriptor;
			Font font;

			// This guard is needed because the do-while body reads markers[0] before testing the
			// count.
			if (markers.Count == 0) return;

			// The caller's clip is saved so it can be restored after the markers are drawn.
			oldClip = graphics.Clip;			//store current clip region
			graphics.Clip = new Region(plotArea);		//limit marker drawing to inside plot
			i = 0;
			do
			{
				marker = markers[i];
				if (marker.Visible)
				{
					descriptor = marker.GetTextDescriptor();
					// Markers that use MarkerText take its font. All others take their own
					// descriptor's font.
					font = (descriptor == MarkerText) ? MarkerText.Font : descriptor.Font;
					PaintMarker(graphics, font, marker);
				}

			} while (++i < markers.Count);

			graphics.Clip = oldClip;
		}
		#endregion

		#region Draw Cursor
		private void DrawMarker(Graphics graphics, Pen pen, int x, int y, MarkerType type, int size)
		{
			Point center = new Point(x, y);
			switch (type)
			{
				case MarkerType.HairCross:
					// The four segments from the plot edges to the point form full lines across
					// the plot through it.
					DataSeries.DrawingUtils.DrawSegment(graphics, pen, x, plotArea.Bottom, x, y);
					DataSeries.DrawingUtils.DrawSegment(graphics, pen, x, plotArea.Top, x, y);
					DataSeries.DrawingUtils.DrawSegment(graphics, pen, plotArea.Left, y, x, y);
					DataSeries.DrawingUtils.DrawSegment(graphics, pen, plotArea.Right, y, x, y);
					break;

				case MarkerType.Cross:
					DataSeries.DrawingUtils.DrawCross(graphics, pen, center, size);
					break;

				case MarkerType.VerticalLine:
					DataSeries.DrawingUtils.DrawVerticalLine(graphics, pen, center, plotArea.Height);
					break;

				case MarkerType.HorizontalLine:
					DataSeries.DrawingUtils.DrawHorizontalLine(graphics, pen, center, plotArea.Width);
					break;

				case MarkerType.Circle:
					DataSeries.DrawingUtils.DrawCircle(graphics, pen, center, size);
					break;

				case MarkerType.Bullet:
					// The filled circle has radius size, within a 2*size square centered on the
					// point.
					SolidBrush brush = new SolidBrush(pen.Color);
					int l = x - size;
					int t = y - size;
					int width = 2 * size;
					int height = 2 * size;

					graphics.FillEllipse(brush, l, t, width, height);

					break;

				case MarkerType.Dot:
					// A dot always has radius 1, whatever size is passed.
					DataSeries.DrawingUtils.FillCircle(graphics, pen, center, 1);
					break;

				case MarkerType.Box:
					DataSeries.DrawingUtils.FillSquare(graphics, pen, center, size);
					break;

				case MarkerType.Square:
					DataSeries.DrawingUtils.DrawSquare(graphics, pen, center, size);
					break;

				case MarkerType.Diamond:
					DataSeries.DrawingUtils.DrawDiamond(graphics, pen, center, size);
					break;
			}
		}
		#endregion

		#region Notify code of event
		private void RedrawIfNeeded(bool rebuild)
		{
			// Curve segments are rebuilt before the repaint is requested, so the next paint uses
			// them.
			if (rebuild)
				RebuildCurveSegments();
			Invalidate();
		}
		#endregion

		#region Update code of mouse or key events
		internal void SetSwitchState(bool state, ToggleSwitch toggleSwitch)
		{
			// The switch is matched by reference against the control's own switches.
			if (toggleSwitch == this.legendSwitch)
			{
				Refresh();
			}
			else if (toggleSwitch == cursorSet.Enable)
			{
				// Only this branch does not call Refresh.
				SetCursorMode(state);
			}
			else if (toggleSwitch == cursorSet.Floating)
			{
				// The linked cursor follows the switch's own IsOn value, not the state argument.
				SyncLinkedFloatingCursor(toggleSwitch.IsOn());
				Refresh();
			}
			else if (toggleSwitch == BitmapModeSwitch)
			{
				this.Refresh();
			}
			else
			{
				Refresh();
			}
		}
		#endregion

		#region Font sizing
		private bool ShouldUseFontSizing()
		{
			// Sizing needs the info text to be visible and both the sizing factor and the maximum
			// font size to be nonzero.
			if (InfoText.Visible && InfoText.SizingFactor != 0 && InfoText.MaxFontSize != 0)
				return true;
			else
				return false;
		}
		#endregion

		#region Keep track of cursor position
		/// <summary>
		/// The cursor shape is drawn at the previous and at the current position with the same
		/// type, size and color. The active cursor state then stores the plot bitmap's pixel color
		/// at the current position when it lies inside the plot area (Rectangle.Contains excludes
		/// the right and bottom edges), and black otherwise.
		/// </summary>
		private void DrawCursor(int previousX, int previousY, int x, int y)
		{
			// draw the cursor
			DrawCursorShape(previousX, previousY, this.Cursors.Type, this.Cursors.GetComputedSize(), LockPen.Color);	//previous marker

			DrawCursorShape(x, y, this.Cursors.Type, this.Cursors.GetComputedSize(), LockPen.Color);		//"Current" marker

			// Are we within the graph?

			if (plotArea.Contains(new Point(x, y)))
			{
				// Grab the pixel data
				this.Cursors.cursorStates[this.Cursors.activeIndex].m_Pixel = plotBitmap.GetPixel(x, y);
			}
			else
			{
				// Use black
				this.Cursors.cursorStates[this.Cursors.activeIndex].m_Pixel = Color.Black;
			}
		}

		#endregion

	}
}
