using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
    public partial class DynaPlot : UserControl
    {
      #region private implementation


        /// <summary>
        /// Helper method to tell, if the currently selected Axes contains any Items
        /// </summary>
        /// <returns></returns>
        internal bool HasScaleHistory()
        {
            // Yields true when the active axis holds at least one item.
            return scaleHistory[ActiveAxis.Index].Count != 0;
        }


      #region zoom/pan/scroll helper functions

        /// <summary>
        /// Ends a drag selection and removes its frame from the screen
        /// </summary>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool EndSelection(bool checkOnly)
        {
            // With checkOnly set, nothing changes; the result only tells whether the action would
            // apply. The other actions follow the same pattern.
            if (checkOnly)
                return isDragging;

            if (!isDragging)
                return false;

            // Erase only if a frame was actually drawn. Inverting a frame that was never drawn
            // would paint one instead.
            if (frameDrawn)
                DrawSelectionFrame();
            isDragging = false;
            return true;
        }

        /// <summary>
        /// Finalizes a drag selection by applying the selection rectangle to the axis scale
        /// </summary>
        /// <param name="alt"></param>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool UpdateAxisRange(bool alt, bool checkOnly)
        {
            if (checkOnly)
                return isDragging;

            if (isDragging && frameDrawn)
            {
                DrawSelectionFrame();
                // A drag up or to the left zooms to the same frame as one down and to the right.
                SelectionRect = OrderedSelection();

                // Drags of 10 px or less in both directions count as a click and leave the scale
                // unchanged.
                if (SelectionRect.Width > 10 || SelectionRect.Height > 10)
                {
                    BoundingBox box = new BoundingBox();
                    // With alt set, the other vertical axis is scaled first and the original axis
                    // afterwards, so the index is flipped and flipped back. The X range is shared,
                    // so left and right are computed once. The Y values must be recomputed after
                    // the second flip, because each axis maps pixels differently.
                    if (alt)
                        ActiveAxis.Index = 1 - ActiveAxis.Index;

                    box.left = PixelToSnappedX(SelectionRect.Left);
                    box.right = PixelToSnappedX(SelectionRect.Right);
                    box.bottom = PixelToSnappedY(SelectionRect.Bottom, ActiveAxis.Index);
                    box.top = PixelToSnappedY(SelectionRect.Top, ActiveAxis.Index);
                    SetScale(box.left, box.top, box.right, box.bottom, alt);

                    if (alt)
                    {
                        ActiveAxis.Index = 1 - ActiveAxis.Index;
                        box.bottom = PixelToSnappedY(SelectionRect.Bottom, ActiveAxis.Index);
                        box.top = PixelToSnappedY(SelectionRect.Top, ActiveAxis.Index);
                        SetScale(box.left, box.top, box.right, box.bottom, true);
                    }
                }
            }

            // The flag is captured before clearing so the caller learns whether a drag was in
            // progress.
            bool wasDragging = isDragging;
            isDragging = false;
            return wasDragging;
        }

        /// <summary>
        /// The selection rectangle with its width and height made positive, whichever way it was
        /// dragged
        /// </summary>
        private Rectangle OrderedSelection()
        {
            return Rectangle.FromLTRB(Math.Min(SelectionRect.Left, SelectionRect.Right), Math.Min(SelectionRect.Top, SelectionRect.Bottom),
                Math.Max(SelectionRect.Left, SelectionRect.Right), Math.Max(SelectionRect.Top, SelectionRect.Bottom));
        }

        /// <summary>
        /// If a drag selection or the cursor mode is active, the selection frame is drawn reversibly
        /// (drawing it twice clears it again)
        /// </summary>
        private void DrawSelectionFrame()
        {
            if (isDragging || cursorModeActive)
            {
                Rectangle ovlRec = Rectangle.Intersect(OrderedSelection(), plotArea);
                ovlRec = RectangleToScreen(ovlRec);

                ControlPaint.DrawReversibleFrame(ovlRec, Color.Transparent, FrameStyle.Dashed);
            }
        }

        /// <summary>
        /// Initialization of the selection frame, if the Plot is neither dragging nor in cursor mode
        /// and auto scaling is off. Returns true, if the selection is started
        /// </summary>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool BeginSelection(bool checkOnly)
        {
            if (checkOnly)
                return !isDragging && !cursorModeActive && !BitmapModeSwitch.IsOn();

            // A selection never starts during a drag, in cursor mode, or with auto scaling on.
            if (isDragging || cursorModeActive || BitmapModeSwitch.IsOn())
                return false;

            Cursor.Current = System.Windows.Forms.Cursors.Cross;
            currentIndex = 0;
            cursorModeActive = true;
            SelectionRect = plotArea;

            // Shrinks the frame by a quarter on each side, leaving a centered frame half the plot
            // size. For example, an 800x400 area gives a 400x200 frame at offset (200, 100).
            SelectionRect.Inflate(-plotArea.Width / 4, -plotArea.Height / 4);

            UpdateScaleFromArea();
            DrawSelectionFrame();

            return true;
        }

        /// <summary>
        /// Moves the selection frame by one step; the axis is scrolled when the frame hits the plot border
        /// </summary>
        /// <param name="actionType"></param>
        /// <param name="alt"></param>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool ScrollByAction(ActionType actionType, bool alt, bool checkOnly)
        {
            if (checkOnly)
                return cursorModeActive;

            if (!cursorModeActive)
                return false;

            // Erase before moving; the frame is redrawn after the offset.
            DrawSelectionFrame();

            // One step is 1/40 of the plot extent and at least 1 px. A height of 400 gives 10 px;
            // a height under 40 gives 1 px.
            int steps = 40;
            int dx = 0;
            int dy = 0;
            switch (actionType)
            {
                case ActionType.ScrollDown:
                    dy = DrawingUtils.maxint(1, (int)(plotArea.Height / steps + 0.5));
                    break;
                case ActionType.ScrollUp:
                    dy = -DrawingUtils.maxint(1, (int)(plotArea.Height / steps + 0.5));
                    break;
                case ActionType.ScrollLeft:
                    dx = -DrawingUtils.maxint(1, (int)(plotArea.Width / steps + 0.5));
                    break;
                case ActionType.ScrollRight:
                    dx = DrawingUtils.maxint(1, (int)(plotArea.Width / steps + 0.5));
                    break;
            }

            // When the step would push the frame past a border, the axis itself is scrolled in
            // that direction instead. The frame then moves only as far as the border allows.
            if (SelectionRect.Right + dx - plotArea.Right > 0)
                ScrollView(ActionType.ScrollRight, false, alt);
            if (SelectionRect.Left + dx - plotArea.Left < 0)
                ScrollView(ActionType.ScrollLeft, false, alt);
            if (SelectionRect.Bottom + dy - plotArea.Bottom > 0)
                ScrollView(ActionType.ScrollDown, false, alt);
            if (SelectionRect.Top + dy - plotArea.Top < 0)
                ScrollView(ActionType.ScrollUp, false, alt);

            if (dx != 0)
            {
                // Clamps the step so the frame stays inside plotArea. With Right 590,
                // plotArea.Right 600 and dx 15, dx becomes 10.
                dx = DrawingUtils.minint(dx, plotArea.Right - SelectionRect.Right);
                dx = DrawingUtils.maxint(dx, plotArea.Left - SelectionRect.Left);
            }
            if (dy != 0)
            {
                dy = DrawingUtils.minint(dy, plotArea.Bottom - SelectionRect.Bottom);
                dy = DrawingUtils.maxint(dy, plotArea.Top - SelectionRect.Top);
            }

            SelectionRect.Offset(dx, dy);
            UpdateScaleFromArea();
            DrawSelectionFrame();
            return true;
        }

        /// <summary>
        /// Grows or shrinks the selection frame by one step
        /// </summary>
        /// <param name="actionType"></param>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool ZoomByAction(ActionType actionType, bool checkOnly)
        {
            if (checkOnly)
                return cursorModeActive;

            if (!cursorModeActive)
                return false;

            DrawSelectionFrame();

            switch (actionType)
            {
                case ActionType.ScrollRight:
                    // Growing is clipped to plotArea. Shrinking stops once the frame is 1/10 of
                    // the plot width or 1/5 of its height, so the frame cannot collapse.
                    SelectionRect.Inflate(DrawingUtils.maxint(1, plotArea.Width/40), 0);
                    SelectionRect.Intersect(plotArea);
                    break;
                case ActionType.ScrollLeft:
                    if (SelectionRect.Width > plotArea.Width/10)
                    {
                        SelectionRect.Inflate(-DrawingUtils.maxint(1, plotArea.Width/40), 0);
                    }
                    break;
                case ActionType.ScrollUp:
                    SelectionRect.Inflate(0, DrawingUtils.maxint(1, plotArea.Height/40));
                    SelectionRect.Intersect(plotArea);
                    break;
                case ActionType.ScrollDown:
                    if (SelectionRect.Height > plotArea.Height/5)
                    {
                        SelectionRect.Inflate(0, -DrawingUtils.maxint(1, plotArea.Height/40));
                    }
                    break;
                // Fast actions have no zoom effect here; only the scale update and redraw run.
                case ActionType.ScrollUpFast:
                case ActionType.ScrollLeftFast:
                case ActionType.ScrollRightFast:
                    break;
            }

            UpdateScaleFromArea();
            DrawSelectionFrame();
            return true;
        }
        #endregion

        #region selection creation functions

        /// <summary>
        /// Leaves the cursor mode and applies the selection frame to the axis scale
        /// </summary>
        /// <param name="alt"></param>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool PanAxis(bool alt, bool checkOnly)
        {
            if (checkOnly)
                return cursorModeActive;

            if (!cursorModeActive)
                return false;

            // With alt set, the same axis flipping as in UpdateAxisRange applies, but both
            // SetScale calls receive alt.
            Cursor.Current = System.Windows.Forms.Cursors.Arrow;
            DrawSelectionFrame();

            BoundingBox box = new BoundingBox();
            if (alt)
                ActiveAxis.Index = 1 - ActiveAxis.Index;

            box.left = PixelToSnappedX(SelectionRect.Left);
            box.right = PixelToSnappedX(SelectionRect.Right);
            box.bottom = PixelToSnappedY(SelectionRect.Bottom, ActiveAxis.Index);
            box.top = PixelToSnappedY(SelectionRect.Top, ActiveAxis.Index);
            SetScale(box.left, box.top, box.right, box.bottom, alt);

            if (alt)
            {
                ActiveAxis.Index = 1 - ActiveAxis.Index;
                box.bottom = PixelToSnappedY(SelectionRect.Bottom, ActiveAxis.Index);
                box.top = PixelToSnappedY(SelectionRect.Top, ActiveAxis.Index);
                SetScale(box.left, box.top, box.right, box.bottom, alt);
            }

            cursorModeActive = false;
            return true;
        }

        /// <summary>
        /// Leaves the cursor mode without changing the axis scale
        /// </summary>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool ResetTracking(bool checkOnly)
        {
            if (checkOnly)
                return cursorModeActive;

            if (!cursorModeActive)
                return false;

            Cursor.Current = System.Windows.Forms.Cursors.Arrow;
            DrawSelectionFrame();
            cursorModeActive = false;
            return true;
        }

        /// <summary>
        /// Implements the sizing of the selection rectangle, based upon the
        /// MouseMove that is currently in progress
        /// </summary>
        /// <param name="pos"></param>
        /// <param name="checkOnly"></param>
        /// <returns></returns>
        private bool ExtendSelection(System.Drawing.Point pos, bool checkOnly)
        {
            if (checkOnly)
                return isDragging;

            if (!isDragging)
                return false;

            if (frameDrawn)
                DrawSelectionFrame();

            // The top-left corner stays at the drag start and the size follows the mouse. Dragging
            // up or left gives a negative width or height.
            SelectionRect.Size = new Size(pos.X - SelectionRect.Left, pos.Y - SelectionRect.Top);
            UpdateScaleFromArea();

            DrawSelectionFrame();
            // After the first drawing, later moves and EndSelection know there is a frame to
            // erase.
            frameDrawn = true;
            return true;
        }

        #endregion



        /// <summary>
        /// Helper method to check, which edge or corner of the rectangle the position is close to
        /// </summary>
        private BorderSides HitTest(int x, int y, Rectangle rect)
        {
            int left = rect.Left;
            int right = rect.Right;
            int bottom = rect.Bottom;
            int top = rect.Top;

            // Corners are tested before edges so that a point near a corner grabs both sides. The
            // tolerance is under 5 px. Edge tests exclude the corner ranges, and a point strictly
            // inside grabs the whole frame (ALL).
            if (Math.Abs(x - left) < 5 && Math.Abs(y - bottom) < 5)
                return BorderSides.Left | BorderSides.Bottom;
            if (Math.Abs(x - left) < 5 && Math.Abs(y - top) < 5)
                return BorderSides.Left | BorderSides.Top;
            if (Math.Abs(x - right) < 5 && Math.Abs(y - bottom) < 5)
                return BorderSides.Right | BorderSides.Bottom;
            if (Math.Abs(x - right) < 5 && Math.Abs(y - top) < 5)
                return BorderSides.Right | BorderSides.Top;
            if (Math.Abs(x - left) < 5 && y < bottom && y > top)
                return BorderSides.Left;
            if (Math.Abs(x - right) < 5 && y < bottom && y > top)
                return BorderSides.Right;
            if (Math.Abs(y - bottom) < 5 && x > left && x < right)
                return BorderSides.Bottom;
            if (Math.Abs(y - top) < 5 && x > left && x < right)
                return BorderSides.Top;
            if (x > left && x < right && y < bottom && y > top)
                return BorderSides.ALL;
            return BorderSides.None;
        }

        /// <summary>
        /// Remembers the edge or corner of the selection frame under the cursor and starts moving it
        /// </summary>
        private bool UpdateHitZone(System.Drawing.Point pos, bool checkOnly)
        {
            if (checkOnly || !cursorModeActive)
                return true;

            // The grabbed side is stored as the integer value of the BorderSides flags. Zero means
            // nothing is grabbed, and MoveSelectionEdge reads the bits.
            currentIndex = (int)HitTest(pos.X, pos.Y, SelectionRect);
            // Applies the grab at once so the frame reacts on the press itself, not only on the
            // next move.
            if (currentIndex != 0)
                MoveSelectionEdge(pos, false);
            return true;
        }

        /// <summary>
        /// Forgets the edge or corner of the selection frame that was grabbed
        /// </summary>
        private bool ClearHitZone(bool checkOnly)
        {
            if (checkOnly)
                return cursorModeActive;

            // Releasing outside cursor mode leaves currentIndex untouched. The result is always
            // true.
            if (cursorModeActive)
                currentIndex = 0;
            return true;
        }


        #region adjust selection to corner functions

        /// <summary>
        /// Resizes the selection frame, based upon the currently grabbed edge or corner,
        /// or centers it on the position, if the whole frame is grabbed
        /// </summary>
        private bool MoveSelectionEdge(System.Drawing.Point pos, bool checkOnly)
        {
            if (checkOnly)
            {
                if (!cursorModeActive)
                    return false;
                return currentIndex != 0;
            }

            if (!cursorModeActive || currentIndex == 0)
                return false;

            // The working copy keeps SelectionRect unchanged, so the centering case below can
            // still read the old frame.
            Rectangle rect = SelectionRect;
            DrawSelectionFrame();

            // Bit 1 moves the left edge: X follows the mouse while Width absorbs the shift,
            // keeping the right edge fixed. Bit 8 does the same for the top edge. Bits 2 and 4
            // move the right and bottom edges by setting the size only.
            if ((currentIndex & 1) != 0)
            {
                rect.Width += rect.X - pos.X;
                rect.X = pos.X;
            }
            if ((currentIndex & 2) != 0)
                rect.Width = pos.X - rect.X;

            if ((currentIndex & 4) != 0)
                rect.Height = pos.Y - rect.Y;
            if ((currentIndex & 8) != 0)
            {
                rect.Height += rect.Y - pos.Y;
                rect.Y = pos.Y;
            }

            // The value 16 means the whole frame is grabbed. The frame keeps its size and is
            // shifted so its center lies on pos. With Left 100, Right 300 and pos.X 250, the
            // center is 200 and X becomes 150.
            if (currentIndex == 16)
            {
                rect.X = SelectionRect.Left + pos.X - (SelectionRect.Left + SelectionRect.Right) / 2;
                rect.Width = SelectionRect.Width;
                rect.Y = SelectionRect.Y + pos.Y - (SelectionRect.Top + SelectionRect.Bottom) / 2;
                rect.Height = SelectionRect.Height;
            }

            SelectionRect = rect;
            DrawSelectionFrame();
            UpdateScaleFromArea();
            return true;
        }
        #endregion

      #endregion
    }
}
