/*
 * Moves, steps and toggles the chart's cursors in response to mouse, scroll-key and toggle
 * actions. Every handler works on the active entry of Cursors.cursorStates: its locked curve, its
 * locked sample index and its last position in data units (m_OldX/m_OldY). After changing that
 * entry, a handler may round it to the bitmap grid and redraw it with DrawCursor and
 * PaintCursorLabels. On real moves it also pans the axes and raises OnCursorMoved. With bQueryOnly
 * set, a handler only reports whether its action is available. A toggle either switches the active
 * cursor between indexes 0 and 1 or, when one cursor is shown, adds a second through
 * SyncCursorLocks.
 */
using System;
using System.Drawing;
using System.IO.Compression;
using System.Windows.Forms;
using System.Reflection.Emit;
using XenoCode.User;
using System.ComponentModel.Design;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot : System.Windows.Forms.UserControl
	{
    /// <summary>
    /// Moves the active cursor to the mouse point. A cursor that is locked to a curve snaps to the
    /// curve's nearest sample, and a floating cursor takes the snapped mouse coordinates. Returns
    /// false when cursors are disabled or cursor mode is active.
    /// </summary>
    private bool TrySetCursorFromPoint(Point mousePt, bool bMoveOnMouseMove, bool bQueryOnly)
    {
      int nCurve = 0;
      int nIndex = 0;
      double x = 0, y = 0;
      int yAxis = ActiveAxis.Index;

      if (bQueryOnly)
      {
        if (!cursorSet.Enable.IsOn())
          return false;
        return !cursorModeActive;
      }

      if (!Cursors.Enable.IsOn())
        return false;
      if (cursorModeActive)
        return false;

      nIndex = Cursors.cursorStates[Cursors.activeIndex].m_nLockIndex;

      // The old position is rebuilt in data units so that the pixel of the cursor being replaced
      // can be found. A locked cursor reads it from its curve sample, and a floating cursor reads
      // it from the stored m_OldX/m_OldY.
      if (!cursorSet.Floating.IsOn() && (nIndex >= 0))
      {
        nCurve = Cursors.cursorStates[Cursors.ActiveCursorIndex].m_nLockedToCurve;
        // Clamps a stale curve index down to the last curve; for example, a lock to curve 3 with
        // two curves becomes 1. With no curves it reaches -1 and the move is abandoned.
        while (nCurve >= Curves.Count)
          nCurve--;
        if (nCurve < 0)
          return false;

        Curve lockedCurve = Curves[nCurve].Curve;
        yAxis = lockedCurve.YAxis;
        ScaleType xScale = XAxis.ScaleType;
        ScaleType yScale = YAxes[yAxis].ScaleType;
        x = lockedCurve.GetScaledX(nIndex, xScale);
        y = lockedCurve.GetScaledY(nIndex, yScale);
      }
      else
      {
        x = Cursors.cursorStates[Cursors.activeIndex].m_OldX;
        y = Cursors.cursorStates[Cursors.activeIndex].m_OldY;
      }

      if (BitmapModeSwitch.IsOn())
      {
        // Rounds to the nearest multiple of lastX and lastY; for example, x = 7.3 with lastX = 2
        // gives floor(3.65 + 0.5) * 2 = 8. The new position is rounded the same way, so the old
        // pixel matches what was drawn.
        x = Math.Floor(x / lastX + 0.5) * lastX;
        y = Math.Floor(y / lastY + 0.5) * lastY;
      }

      int oldClientX = XToPixel(x);
      int oldClientY = YToPixel(y, yAxis);

      x = PixelToSnappedX(mousePt.X);
      y = PixelToSnappedY(mousePt.Y, yAxis);

      // nCurve is the clamped lock curve only when the first locked branch ran; otherwise it is
      // still 0, so the search uses curve 0.
      if (cursorSet.Floating.IsOff() && (Curves.Count != 0))
      {
        DataCurve dataCurve = Curves[nCurve];
        nIndex = FindClosestPointIndex(dataCurve.Curve, x, y);
      }

      // A non-negative index from the search becomes the new lock, and the cursor takes that
      // sample's position on the curve's own Y axis. Otherwise the cursor falls back to the mouse
      // point on the active axis.
      if (!cursorSet.Floating.IsOn() && (nIndex >= 0))
      {
        Cursors.cursorStates[Cursors.activeIndex].m_nLockIndex = nIndex;
        Curve curve = Curves[nCurve].Curve;
        yAxis = curve.YAxis;
        ScaleType xScale = XAxis.ScaleType;
        ScaleType yScale = YAxes[yAxis].ScaleType;
        x = curve.GetScaledX(nIndex, xScale);
        y = curve.GetScaledY(nIndex, yScale);
      }
      else
      {
        x = PixelToSnappedX(mousePt.X);
        y = PixelToSnappedY(mousePt.Y, ActiveAxis.Index);
      }

      if (BitmapModeSwitch.IsOn())
      {
        x = Math.Floor(x / lastX + 0.5) * lastX;
        y = Math.Floor(y / lastY + 0.5) * lastY;
      }

      Cursors.cursorStates[Cursors.activeIndex].m_OldX = x;
      Cursors.cursorStates[Cursors.activeIndex].m_OldY = y;

      // Events and panning fire only for real moves, not when the position is only being set.
      // Linked charts follow first, so a CursorMoved handler reads their new positions.
      if (bMoveOnMouseMove)
      {
        PanXAxis(x);
        PanYAxis(y);
        OnCursorMoved(x, y);
      }

      // yAxis is the locked curve's axis when locked, so the pixel matches the axis the sample is
      // plotted on.
      int clientX = XToPixel(x);
      int clientY = YToPixel(y, yAxis);

      DrawCursor(oldClientX, oldClientY, clientX, clientY);
      PaintCursorLabels(null);
      return true;
    }

    /// <summary>
    /// Handles the arrow keys. A floating cursor moves by one pixel's worth of data units and stays
    /// inside the axis ranges. A locked cursor steps along its samples with left and right, and
    /// cycles to another non-empty curve with up and down.
    /// </summary>
    private bool HandleScrollAction(ActionType actionType, bool bUseShiftKey, bool bQueryOnly)
    {
      if (bQueryOnly)
        return cursorSet.Enable.IsOn();

      if (!cursorSet.Enable.IsOn())
        return false;

      int nCurve, nIndex;
      double x, y;

      if (cursorSet.Floating.IsOn())
      {
        BoundingBox range = CreateRange(ActiveAxis.Index);
        int oldClientX = XToPixel(Cursors.cursorStates[Cursors.activeIndex].m_OldX);
        int oldClientY = YToPixel(Cursors.cursorStates[Cursors.activeIndex].m_OldY, ActiveAxis.Index);

        x = Cursors.cursorStates[Cursors.activeIndex].m_OldX;
        y = Cursors.cursorStates[Cursors.activeIndex].m_OldY;

        if ((actionType == ActionType.ScrollLeft) || (actionType == ActionType.ScrollRight))
        {
          // Example: an X range of width 100 over a 500-pixel plot area moves 0.2 per press, or 2
          // with Shift.
          double delta = range.GetWidth() / plotArea.Width;
          if (bUseShiftKey)
            delta *= 10;
          if (actionType == ActionType.ScrollLeft)
            delta = -delta;
          x = x + delta;
        }
        else if ((actionType == ActionType.ScrollUp) || (actionType == ActionType.ScrollDown))
        {
          double delta = range.GetHeight() / plotArea.Height;
          if (bUseShiftKey)
            delta *= 10;
          if (actionType == ActionType.ScrollDown)
            delta = -delta;
          y = y + delta;
        }

        if (BitmapModeSwitch.IsOn())
        {
          x = Math.Floor(x / lastX + 0.5) * lastX;
          y = Math.Floor(y / lastY + 0.5) * lastY;
        }

        // From may exceed To on a reversed axis, so min and max are taken before clamping.
        double xMin = DrawingUtils.minF(XAxis.From, XAxis.To);
        double xMax = DrawingUtils.maxF(XAxis.From, XAxis.To);
        double yMin = DrawingUtils.minF(YAxes[ActiveAxis.Index].From, YAxes[ActiveAxis.Index].To);
        double yMax = DrawingUtils.maxF(YAxes[ActiveAxis.Index].From, YAxes[ActiveAxis.Index].To);

        if (x < xMin)
          x = xMin;
        if (x > xMax)
          x = xMax;
        if (y < yMin)
          y = yMin;
        if (y > yMax)
          y = yMax;

        Cursors.cursorStates[Cursors.activeIndex].m_OldX = x;
        Cursors.cursorStates[Cursors.activeIndex].m_OldY = y;

        int clientX = XToPixel(x);
        int clientY = YToPixel(y, ActiveAxis.Index);

        OnCursorMoved(x, y);
        PanXAxis(x);
        PanYAxis(y);

        Graphics g = null;
        PaintCursorLabels(g);
        DrawCursor(oldClientX, oldClientY, clientX, clientY);
        return true;
      }

      nCurve = Cursors.cursorStates[Cursors.activeIndex].m_nLockedToCurve;
      nIndex = Cursors.cursorStates[Cursors.activeIndex].m_nLockIndex;
      // An invalid lock is reported as handled, but the cursor does not move.
      if (nCurve < 0 || Curves.Count <= nCurve)
        return true;
      if (nIndex < 0)
        return true;

      Curve curve = Curves[nCurve].Curve;

      if ((actionType == ActionType.ScrollLeft) || (actionType == ActionType.ScrollRight))
      {
        int delta = 1;
        if (bUseShiftKey)
          delta = curve.GetCount() / 100;
        delta = DrawingUtils.maxint(delta, 1);
        // On a reversed X axis the index direction flips, so ScrollLeft still moves the cursor
        // leftward on screen.
        if (XAxis.From > XAxis.To)
          delta = -delta;
        if (actionType == ActionType.ScrollLeft)
          nIndex -= delta;
        else
          nIndex += delta;
        if (nIndex < 0) nIndex = 0;
        if (nIndex >= (curve.GetCount() - 1)) nIndex = curve.GetCount() - 1;

        LockCursor(nIndex);
      }
      else if (((actionType == ActionType.ScrollUp) || (actionType == ActionType.ScrollDown)) && (Curves.Count > 1))
      {
        // Wraps around the curve list and skips empty curves. The loop stops when it returns to
        // nCurve, so it always ends. Example: three curves, current curve 2, ScrollUp gives 0.
        int next = nCurve;
        do
        {
          if (actionType == ActionType.ScrollUp)
            next = next + 1;
          else
            next--;

          if (next > (Curves.Count - 1))
            next = 0;
          if (next < 0)
            next = Curves.Count - 1;

          curve = Curves[next].Curve;
        }
        while ((curve.GetCount() == 0) && (next != nCurve));

        UpdateCursorPosition(next);
      }

      return true;
    }

    private bool ApplyCursorToggle(bool bQueryOnly)
    {
      if (bQueryOnly)
        return cursorSet.Enable.IsOn();

      bool bRet = CycleCursor();
      OnCursorToggled();
      RefreshCursors();

      // Reports and pans to the position of the cursor that is now active.
      OnCursorMoved(Cursors.cursorStates[Cursors.activeIndex].m_OldX, Cursors.cursorStates[Cursors.activeIndex].m_OldY);
      PanXAxis(Cursors.cursorStates[Cursors.activeIndex].m_OldX);
      PanYAxis(Cursors.cursorStates[Cursors.activeIndex].m_OldY);
      return bRet;
    }

    /// <summary>
    /// With exactly one cursor shown, SyncCursorLocks adds a second one. Otherwise the active index
    /// flips between 0 and 1. Returns false only when cursors are disabled.
    /// </summary>
    private bool CycleCursor()
    {
      if (cursorSet.Enable.IsOn())
      {
        if (Cursors.ShownCount == 1)
        {
          SyncCursorLocks();
          return true;
        }

        // Called both before and after the index change, so both the previous and the new active
        // cursor get updated pixels.
        UpdateCursorPixels(null);
        if (Cursors.activeIndex != 0)
          Cursors.activeIndex = 0;
        else
          Cursors.activeIndex = 1;
        UpdateCursorPixels(null);
        PaintCursorLabels(null);

        SyncLinkedActiveCursor(Cursors.activeIndex);
        return true;
      }

      return false;
    }

    /// <summary>
    /// When fewer than two cursors are shown, adds one at a third of the axis span and locks it to
    /// the nearest sample where possible. It then refreshes and invalidates the control.
    /// </summary>
    private void SyncCursorLocks()
    {
      if (Cursors.ShownCount < 2)
      {
        int nCurve;
        int nIndex = -1;
        // With ShownCount 0, upper = 1 and lower = 2, so x = (To + 2·From)/3. With ShownCount 1
        // the weights swap to (2·To + From)/3. On a log axis the blend is geometric; for example,
        // From 1 and To 1000 give 1000^(1/3) = 10.
        int upper = Cursors.ShownCount + 1;
        int lower = 2 - Cursors.ShownCount;

        double x = (upper * XAxis.To + lower * XAxis.From) / 3.0;
        if (XAxis.ScaleType == ScaleType.Log)
          x = Math.Pow(XAxis.To, upper / 3.0) * Math.Pow(XAxis.From, lower / 3.0);

        double y = (upper * YAxes[0].To + lower * YAxes[0].From) / 3.0;
        if (YAxes[0].ScaleType == ScaleType.Log)
          y = Math.Pow(YAxes[0].To, upper / 3.0) * Math.Pow(YAxes[0].From, lower / 3.0);

        if (Cursors.ShownCount == 0)
        {
          Cursors.ShownCount = 1;
          cursorTextLines[0] = "";
          Cursors.activeIndex = 0;

          nCurve = -1;
          if (Curves.Count != 0)
          {
            nIndex = -1;
            nCurve = 0;
            // Uses the first curve that has samples. If every curve is empty, the curve and index
            // both stay -1 and the cursor floats.
            while (nCurve < Curves.Count)
            {
              if (Curves[nCurve].Curve.GetCount() != 0)
              {
                nIndex = FindClosestPointIndex(Curves[nCurve].Curve, x, y);
                break;
              }
              nCurve++;
            }
            if (nCurve == Curves.Count)
              nCurve = -1;
          }
        }
        else
        {
          cursorTextLines[1] = "";
          cursorTextLines[2] = "";
          Cursors.ShownCount = 2;
          Cursors.activeIndex = 1;

          nCurve = Cursors.cursorStates[0].m_nLockedToCurve;
          if ((Curves.Count != 0) && (nCurve >= 0) && (nCurve < Curves.Count))
            nIndex = FindClosestPointIndex(Curves[nCurve].Curve, x, y);

          if (!cursorSet.Floating.IsOn() && (Curves.Count != 0))
          {
            // Keeps the second cursor off the first cursor's sample by stepping back one, or
            // forward to 1 when the shared sample is 0.
            if (nIndex >= 0 && Cursors.cursorStates[0].m_nLockIndex == nIndex)
            {
              if (nIndex > 0)
                nIndex--;
              else
                nIndex = 1;
            }
          }
          else
          {
            // A floating second cursor that coincides with the first is pushed a tenth of the axis
            // span away.
            if (Cursors.cursorStates[0].m_OldX == x)
              x = x + (XAxis.To - XAxis.From) / 10.0;
            if (Cursors.cursorStates[0].m_OldY == y)
              y = y + (YAxes[0].To - YAxes[0].From) / 10.0;
          }
        }

        Cursors.cursorStates[Cursors.activeIndex].m_nLockIndex = nIndex;
        Cursors.cursorStates[Cursors.activeIndex].m_nLockedToCurve = nCurve;

        if (BitmapModeSwitch.IsOn())
        {
          x = Math.Floor(x / lastX + 0.5) * lastX;
          y = Math.Floor(y / lastY + 0.5) * lastY;
        }

        Cursors.cursorStates[Cursors.activeIndex].m_OldX = x;
        Cursors.cursorStates[Cursors.activeIndex].m_OldY = y;
        RefreshCursors();
        base.Invalidate();
      }

      // Runs even when no cursor was added, so linked charts still receive the active index.
      SyncLinkedActiveCursor(Cursors.activeIndex);
    }
  }
}
