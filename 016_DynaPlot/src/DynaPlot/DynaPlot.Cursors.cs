using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region Cursors
		/// <summary>
		/// The cursor shapes now on the screen. Drawing a shape that is listed takes it away again,
		/// so drawing twice erases, as with XOR drawing.
		/// </summary>
		private List<(int x, int y, CursorType type, int size, int argb)> drawnCursorShapes = new List<(int x, int y, CursorType type, int size, int argb)>();
		/// <summary>
		/// Set while a paint draws the cursors: the shapes then go straight onto the paint's
		/// Graphics.
		/// </summary>
		private Graphics cursorCanvas;
		/// <summary>
		/// The lines of the cursor read-out last composed by PaintCursorLabels.
		/// </summary>
		private string[] cursorLabelLines = new string[0];

		/// <summary>
		/// Draws every shown cursor, the active one with the active cursor pen. With g (a paint
		/// that has just put the plot image on the screen) the cursors and their read-out are
		/// drawn anew; without it each cursor is drawn reversibly, so a second call takes them
		/// away again.
		/// </summary>
		private void UpdateCursorPixels(Graphics g)
		{
			if (g != null)
			{
				drawnCursorShapes.Clear();
				cursorSet.UpdateComputedSize(Math.Min(plotArea.Width, plotArea.Height));
			}
			cursorCanvas = g;
			for (int i = 0; i < cursorSet.ShownCount; i++)
				DrawCursorShape(XToPixel(cursorSet.cursorStates[i].m_OldX), YToPixel(cursorSet.cursorStates[i].m_OldY, GetCursorAxis(i)),
					cursorSet.Type, cursorSet.GetComputedSize(), (i == cursorSet.activeIndex) ? LockPen.Color : CursorPen.Color);
			cursorCanvas = null;
			if (g != null)
				PaintCursorLabels(g);
		}

		/// <summary>
		/// Composes the cursor read-out (one line per cursor and the delta line, on one to three
		/// lines as CountCursorTextLines finds room in the plot) and draws it at the top left of
		/// the plot. Without g it is drawn over the plot on the screen.
		/// </summary>
		private void PaintCursorLabels(Graphics g)
		{
			string[] lines = new string[0];
			if (cursorSet.ShownCount > 0)
			{
				// Measuring asks for the texts (raising NeedCursorText and NeedCursorDeltaText)
				// and leaves them in cursorTextLines; before the first layout there is no font yet.
				int textLines = 3;
				if (InfoText.Font != null)
				{
					Graphics canvas = g ?? CreateGraphics();
					textLines = CountCursorTextLines(plotArea, canvas);
					if (g == null)
						canvas.Dispose();
				}
				else
				{
					BuildCursorText(0);
					if (cursorSet.ShownCount == 2)
					{
						BuildCursorText(1);
						BuildCursorText(2);
					}
				}
				if (cursorSet.ShownCount == 1)
					lines = new string[] { cursorTextLines[0] };
				else if (textLines == 1)
					lines = new string[] { cursorTextLines[0] + "    " + cursorTextLines[1] + "    " + cursorTextLines[2] };
				else if (textLines == 2)
					lines = new string[] { cursorTextLines[0] + "    " + cursorTextLines[1], cursorTextLines[2] };
				else
					lines = new string[] { cursorTextLines[0], cursorTextLines[1], cursorTextLines[2] };
			}
			cursorLabelLines = lines;
			if (g != null)
				DrawCursorLabels(g);
			else
				ShowCursorOverlay();
		}

		private void DrawCursorLabels(Graphics g)
		{
			if (!InfoText.Visible || InfoText.Font == null)
				return;
			int lineHeight = (int)DrawingUtils.MeasureMultilineText(g, "X", InfoText.Font).Height;
			Region clip = g.Clip;
			g.SetClip(plotArea, System.Drawing.Drawing2D.CombineMode.Intersect);
			for (int i = 0; i < cursorLabelLines.Length; i++)
				InfoText.Draw(plotArea.Left + 4, plotArea.Top + 2 + i * lineHeight, cursorLabelLines[i], g);
			g.Clip = clip;
		}

		/// <summary>
		/// Puts the plot image back on the screen with the listed cursor shapes, the read-out and
		/// what a DrawEvent handler draws over it, in the order of a paint.
		/// </summary>
		private void ShowCursorOverlay()
		{
			if (plotBitmap == null || plotArea.Width <= 0 || plotArea.Height <= 0 || !IsHandleCreated)
				return;
			using (Bitmap frame = new Bitmap(plotBitmap))
			using (Graphics frameGraphics = Graphics.FromImage(frame))
			using (Graphics screen = CreateGraphics())
			{
				frameGraphics.SetClip(plotArea);
				foreach (var shape in drawnCursorShapes)
					using (Pen pen = new Pen(Color.FromArgb(shape.argb)))
						DrawMarker(frameGraphics, pen, shape.x, shape.y, (MarkerType)Enum.Parse(typeof(MarkerType), shape.type.ToString()), shape.size);
				DrawCursorLabels(frameGraphics);
				OnDraw(frameGraphics);
				screen.DrawImage(frame, plotArea, plotArea, GraphicsUnit.Pixel);
			}
		}

		/// <summary>
		/// Cursor text: line 0 for the first cursor, 1 for the second, 2 for the difference
		/// between them. A NeedCursorText or NeedCursorDeltaText handler may replace it; the result
		/// is kept in cursorTextLines[line].
		/// </summary>
		private string BuildCursorText(int line)
		{
			string text;
			if (line < 2)
			{
				LockState state = cursorSet.cursorStates[line];
				int axis = GetCursorAxis(line);
				text = "X: " + FormatXLabel(state.m_OldX) + " " + XUnitText.Text + "  Y: " + FormatYLabel(state.m_OldY, axis, false) + " " + YUnitTexts[axis].Text;
				OnNeedCursorText(line, state.m_nLockedToCurve, state.m_nLockIndex, state.m_OldX, state.m_OldY,
					(line == cursorSet.activeIndex) ? LockPen.Color : CursorPen.Color, ref text);
			}
			else
			{
				LockState first = cursorSet.cursorStates[0];
				LockState second = cursorSet.cursorStates[1];
				text = "dX: " + FormatXLabel(second.m_OldX - first.m_OldX) + "  dY: " + FormatYLabel(second.m_OldY - first.m_OldY, GetCursorAxis(1), false);
				OnNeedCursorDeltaText(first.m_nLockIndex, second.m_nLockIndex, first.m_OldX, second.m_OldX, first.m_OldY, second.m_OldY,
					(cursorSet.activeIndex == 0) ? LockPen.Color : CursorPen.Color, (cursorSet.activeIndex == 1) ? LockPen.Color : CursorPen.Color, ref text);
			}
			cursorTextLines[line] = text;
			return text;
		}

		/// <summary>
		/// The Y axis a cursor is drawn against: that of the curve it is locked to, else the
		/// active Y axis.
		/// </summary>
		private int GetCursorAxis(int cursor)
		{
			LockState state = cursorSet.cursorStates[cursor];
			if (!cursorSet.Floating.IsOn() && state.m_nLockIndex >= 0 && state.m_nLockedToCurve >= 0 && state.m_nLockedToCurve < Curves.Count)
				return Curves[state.m_nLockedToCurve].Curve.YAxis;
			return ActiveAxis.Index;
		}

		/// <summary>
		/// Puts the active cursor on point pointIndex of the curve it is locked to.
		/// </summary>
		private void LockCursor(int pointIndex)
		{
			MoveLockedCursor(cursorSet.cursorStates[cursorSet.activeIndex].m_nLockedToCurve, pointIndex);
		}

		/// <summary>
		/// Locks the active cursor to curve curveIndex, on its point nearest to the cursor.
		/// </summary>
		private void UpdateCursorPosition(int curveIndex)
		{
			LockState state = cursorSet.cursorStates[cursorSet.activeIndex];
			MoveLockedCursor(curveIndex, FindClosestPointIndex(Curves[curveIndex].Curve, state.m_OldX, state.m_OldY));
		}

		/// <summary>
		/// Locks the active cursor onto a point of a curve, moves it there, tells linked charts
		/// and then raises CursorMoved. A point index past either end of the curve is held at its
		/// first or last point, as with the arrow keys.
		/// </summary>
		private void MoveLockedCursor(int curveIndex, int pointIndex)
		{
			if (cursorSet.ShownCount == 0 || curveIndex < 0 || curveIndex >= Curves.Count || Curves[curveIndex].Curve.GetCount() == 0)
				return;
			Curve curve = Curves[curveIndex].Curve;
			pointIndex = Math.Max(0, Math.Min(pointIndex, curve.GetCount() - 1));
			LockState state = cursorSet.cursorStates[cursorSet.activeIndex];
			int fromX = XToPixel(state.m_OldX);
			int fromY = YToPixel(state.m_OldY, GetCursorAxis(cursorSet.activeIndex));

			state.m_nLockedToCurve = curveIndex;
			state.m_nLockIndex = pointIndex;
			state.m_OldX = curve.GetScaledX(pointIndex, XAxis.ScaleType);
			state.m_OldY = curve.GetScaledY(pointIndex, YAxes[curve.YAxis].ScaleType);

			PaintCursorLabels(null);
			DrawCursor(fromX, fromY, XToPixel(state.m_OldX), YToPixel(state.m_OldY, curve.YAxis));
			// Linked charts follow first, so a CursorMoved handler reads their new positions.
			PanXAxis(state.m_OldX);
			PanYAxis(state.m_OldY);
			OnCursorMoved(state.m_OldX, state.m_OldY);
		}

		/// <summary>
		/// Puts every shown locked cursor back on its point (the curve may have changed) and
		/// repaints the chart with the cursors and their read-out.
		/// </summary>
		private void RefreshCursors()
		{
			for (int i = 0; i < cursorSet.ShownCount; i++)
			{
				LockState state = cursorSet.cursorStates[i];
				if (cursorSet.Floating.IsOn() || state.m_nLockIndex < 0 || state.m_nLockedToCurve < 0 || state.m_nLockedToCurve >= Curves.Count)
					continue;
				Curve curve = Curves[state.m_nLockedToCurve].Curve;
				if (state.m_nLockIndex >= curve.GetCount())
					continue;
				state.m_OldX = curve.GetScaledX(state.m_nLockIndex, XAxis.ScaleType);
				state.m_OldY = curve.GetScaledY(state.m_nLockIndex, YAxes[curve.YAxis].ScaleType);
			}
			Invalidate();
		}

		/// <summary>
		/// Handler of Cursors.Enable: on shows the first cursor, off hides all. Enable is often set
		/// again to the state it has (linked charts mirror it back), so only a change of what is
		/// shown raises CursorModeChanged and goes on to the linked charts.
		/// </summary>
		private void SetCursorMode(bool on)
		{
			if (on == (cursorSet.ShownCount > 0))
				return;
			if (on)
				SyncCursorLocks();
			else
			{
				cursorSet.ShownCount = 0;
				Invalidate();
			}
			OnCursorModeChanged(on);
			SyncLinkedCursorEnabled(on);
		}

		/// <summary>
		/// Handler of Cursors.ActiveCursorIndex: makes shown cursor index the active one.
		/// </summary>
		private void SetActiveCursorIndex(int index)
		{
			if (index < 0 || index >= cursorSet.ShownCount || index == cursorSet.activeIndex)
				return;
			UpdateCursorPixels(null);
			cursorSet.activeIndex = index;
			UpdateCursorPixels(null);
			PaintCursorLabels(null);
			SyncLinkedActiveCursor(index);
		}

		/// <summary>
		/// Handler of Cursors.LockCurve and LockIndex: locks the active cursor onto point
		/// pointIndex of curve curveIndex. -1 for either releases the lock, and the cursor stays
		/// where it is; a curve number past the last curve means the last curve.
		/// </summary>
		private void SetCursorLock(int curveIndex, int pointIndex)
		{
			LockState state = cursorSet.cursorStates[cursorSet.activeIndex];
			state.m_nLockedToCurve = Math.Min(curveIndex, Curves.Count - 1);
			if (state.m_nLockedToCurve < 0 || pointIndex < 0)
			{
				state.m_nLockIndex = -1;
				if (cursorSet.ShownCount > 0)
					PaintCursorLabels(null);
			}
			else
				LockCursor(pointIndex);
		}

		/// <summary>
		/// Draws a cursor shape of the given type reversibly: drawing the same shape again takes
		/// it away, showing the plot image below. The shapes are those of DrawMarker, clipped to
		/// the plot.
		/// </summary>
		private void DrawCursorShape(int x, int y, CursorType type, int size, Color color)
		{
			var shape = (x, y, type, size, color.ToArgb());
			if (drawnCursorShapes.Remove(shape))
			{
				ShowCursorOverlay();
				return;
			}
			drawnCursorShapes.Add(shape);
			if (cursorCanvas == null)
			{
				ShowCursorOverlay();
				return;
			}
			Region clip = cursorCanvas.Clip;
			cursorCanvas.SetClip(plotArea, System.Drawing.Drawing2D.CombineMode.Intersect);
			using (Pen pen = new Pen(color))
				DrawMarker(cursorCanvas, pen, x, y, (MarkerType)Enum.Parse(typeof(MarkerType), type.ToString()), size);
			cursorCanvas.Clip = clip;
		}
		#endregion
	}
}
