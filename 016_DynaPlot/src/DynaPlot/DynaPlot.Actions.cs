/*
 * Maps user input on the plot control to plot actions and converts pixel positions into axis
 * values. Key-down, key-up and mouse-leave events become an entry key made of the message type,
 * the modifier flags and the key code. The action group bound to that key runs in order: each
 * action is first checked with check_only true and is performed with false only if that check
 * passes, with the executing and executed notifications around it. Pixel conversion handles linear
 * and log axes and, in bitmap mode, snaps results to multiples of lastX or lastY. Zoom changes are
 * kept in per-axis history lists, newest at index 0, and zooming out pops them.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	/// <summary>
	/// Provides a specialized control for displaying x, y-plots; with grid lines, mouse/keyboard zooming and other functionality.
	/// </summary>
	public partial class DynaPlot : System.Windows.Forms.UserControl
	{
		#region Internal methods
		/// <summary>
		/// Maps a horizontal pixel to an x value by interpolating between XAxis.From at plotArea.X
		/// and XAxis.To at the right edge; any scale type other than Log is treated as linear.
		/// Example: From 0, To 100, Width 200, X 10, pixel 110 gives 0 + 0.5 * 100 = 50.
		/// </summary>
		private double PixelToSnappedX(int pixelX)
		{
			// Calculate the x interval on plot based on double current x-axis values 
			var fromX = XAxis.From;
			double value;
			var toX = XAxis.To;
			const double ARBITRARY_ZERO_REPLACEMENT = 1;
			switch (XAxis.ScaleType)
			{
				default:
				{
					var logFromX = toX - fromX;
					// A zero-width plot area would cause a division by zero, so a width of 1 is
					// used instead.
					var nonZeroWidth = plotArea.Width == 0 ? ARBITRARY_ZERO_REPLACEMENT : plotArea.Width;
					var dSdX = logFromX / nonZeroWidth;
					value = fromX + dSdX * (pixelX - plotArea.X);
					break;
				}
				// On a log axis the interpolation runs on ln(value) and is mapped back with Exp,
				// so From and To must both be positive. Example: From 1, To 100, Width 200, pixel
				// 100 right of X gives exp(ln 100 / 2) = 10.
				case ScaleType.Log:
				{
					var logFromX = Math.Log(toX) - Math.Log(fromX);
					var nonZeroWidth = plotArea.Width == 0 ? ARBITRARY_ZERO_REPLACEMENT : plotArea.Width;
					var dSdX = logFromX / nonZeroWidth;
					value = fromX * Math.Exp((pixelX - plotArea.X) * dSdX);
					break;
				}
			}

			// In bitmap mode the value is rounded to the nearest multiple of lastX: with lastX 5,
			// 52.4 gives floor(10.48 + 0.5) * 5 = 50, and 52.5 gives 55.
			if (BitmapModeSwitch.IsOn())
				value = Math.Floor(value / lastX + 0.5) * lastX;
			return value;
		}

		/// <summary>
		/// Works like PixelToSnappedX for the y axis at axisIndex, but distance is measured up from
		/// plotArea.Bottom because screen y grows downward, so the bottom edge maps to From and the
		/// top edge to To. Example: From 0, To 10, Top 0, Bottom 100, pixel 25 gives (100 - 25) *
		/// 0.1 = 7.5.
		/// </summary>
		private double PixelToSnappedY(int pixelY, int axisIndex)
		{
			// Calculate the y interval on plot based on double current y-axis values 
			var fromY = YAxes[axisIndex].From;
			var toY = YAxes[axisIndex].To;
			double retVal;

			switch (YAxes[axisIndex].ScaleType)
			{
				default:
				{
					var logFromY = toY - fromY;
					var nonZeroHeight = plotArea.Bottom - plotArea.Top == 0 ? 1 : plotArea.Bottom - plotArea.Top;
					var dSdY = logFromY / nonZeroHeight;
					retVal = fromY + (plotArea.Bottom - pixelY) * dSdY;
					break;
				}

				// Log case: the pixel distance above the bottom scales ln(value), so halfway up a
				// 1 to 100 axis gives 10.
				case ScaleType.Log:
				{
					var logFromY = Math.Log(toY) - Math.Log(fromY);
					var nonZeroHeight = plotArea.Bottom - plotArea.Top == 0 ? 1 : plotArea.Bottom - plotArea.Top;
					var dSdY = logFromY / nonZeroHeight;
					retVal = fromY * Math.Exp((plotArea.Bottom - pixelY) * dSdY);
					break;
				}
			}

			// Rounds to the nearest multiple of lastY, the same way the x value is rounded to
			// lastX.
			if (BitmapModeSwitch.IsOn())
				retVal = Math.Floor(retVal / lastY + 0.5) * lastY;
			return retVal;
		}

		/// <summary>
		/// Focus changes re-render with true, whereas the refresh and paint handlers pass false.
		/// </summary>
		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus(e);
			RenderPlot(true);
		}
		
		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus(e);
			RenderPlot(true);
		}
		
		private void HandleRefreshEvent(object sender, System.EventArgs e)
		{
			this.RenderPlot(false);
		}
		
		private void HandlePaintRefresh(object sender, System.Windows.Forms.PaintEventArgs e)
		{
			this.RenderPlot(false);
		}

		/// <summary>
		/// Leaving out the base call stops WinForms from filling the control with its background
		/// colour before each paint, so the surface is drawn only by RenderPlot.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs pe)
		{
			//do not paint any background
		}

		/// <summary>
		/// Looks up the actions bound to this key-down together with its Shift, Control and Alt
		/// state and runs them; ExecuteActions ignores a null group.
		/// </summary>
		private void HandleKeyDown(object sender, KeyEventArgs e)
		{
			const UIMessage msg = UIMessage.KEYDOWN;
			var code = Action.MakeEntryKey(msg, e.Shift,
				e.Control, e.Alt, e.KeyCode);
			ExecuteActions(Action.GetActionGroup(code));
		}

		private void HandleKeyUp(object sender, KeyEventArgs e)
		{
			const UIMessage msg = UIMessage.KEYUP;
			var code = Action.MakeEntryKey(msg, e.Shift,
				e.Control, e.Alt, e.KeyCode);
			var actions = Action.GetActionGroup(code);

			ExecuteActions(actions);
		}
		
		/// <summary>
		/// Intercepts command keys only when the message targets this control's own window handle.
		/// Messages 0, 1, 2, 4 or 5 above WmKeyDown go to OnKeyDown_internal, and its result is
		/// returned. Offset 3 and every other message go to the base implementation.
		/// </summary>
		protected override bool ProcessCmdKey(ref Message msg, Keys msgData)
		{
			var temp = FromHandle(msg.HWnd);
			
			if (temp == this)
			{
				switch (msg.Msg - WmKeyDown)
				{
					case 0:
					case 1:
					case 2:
					case 4:
					case 5:
						return OnKeyDown_internal(msg);
				}
			}
			return base.ProcessCmdKey(ref msg, msgData);
		}

		private void HandleMouseLeave(object sender, System.EventArgs e)
		{
			const UIMessage msg = UIMessage.MOUSELEAVE;
			// The masks are the Shift, Control and Alt bits of Keys, read from
			// Control.ModifierKeys because a mouse-leave event carries no key data; Keys.None is
			// passed as the key code.
			var code = Action.MakeEntryKey(msg, ((int)Control.ModifierKeys & 0x10000) != 0,
				((int)Control.ModifierKeys & 0x20000) != 0, ((int)Control.ModifierKeys & 0x40000) != 0,
				Keys.None);
			ExecuteActions(Action.GetActionGroup(code));
		}

		/// <summary>
		/// Tracks which marker lies under point. The previously hit marker is unsubscribed before
		/// the new one is subscribed, so a marker that is hit again is unsubscribed and subscribed
		/// once more. The range check on lastHitIndex covers a marker list that has shrunk since
		/// the last hit.
		/// </summary>
		internal void HighlightMarkerAt(Point point)
		{
			if (markers.Count == 0) return;
			int activeMarkerIndex = markers.HitTest(point.X, point.Y);

			if (markers.lastHitIndex >= 0 && markers.lastHitIndex < markers.Count)
				this.markers[markers.lastHitIndex].Unsubscribe(this);
			if (activeMarkerIndex >= 0)
				this.markers[activeMarkerIndex].Subscribe(this);
			// The enter notification fires only when the hit index changes, including a change to
			// a negative index when the point leaves all markers.
			if (markers.lastHitIndex != activeMarkerIndex)
				this.OnEnterMarkerRectangle(activeMarkerIndex);

			markers.lastHitIndex = activeMarkerIndex;
		}

		/// <summary>
		/// Runs the group in its stored order; each action is checked and applied separately, so
		/// one unavailable action does not stop the rest.
		/// </summary>
		private void ExecuteActions(ActionTypeCollection userActionSet)
		{
			if (userActionSet == null)
				return;
			for (var i = 0; i < userActionSet.Count; i++)
			{
				ExecuteAction(userActionSet[i]);
			}
		}

		/// <summary>
		/// Runs in two phases: a check-only pass decides whether the action is available, and if it
		/// is not, no event is raised. OnExecutingUserAction receives the type by ref, so a handler
		/// may replace it; the replaced type is applied without a second check.
		/// </summary>
		private bool ExecuteAction(ActionType type)
		{
			var compound = false; //return value, has not relevance for now
			if (type == ActionType.Naught) return compound;
			if (!ApplyActionCore(type, true)) return compound;
			OnExecutingUserAction(ref type);
			compound = ApplyActionCore(type, false);
			OnExecutedUserAction(type);
			return compound;
		}

		/// <summary>
		/// With check_only true, reports whether type can run now without changing anything; with
		/// false, performs it and returns the handler's result. Types with no case hit default and
		/// return false, which makes ExecuteAction skip them.
		/// </summary>
		private bool ApplyActionCore(ActionType type, bool check_only)
		{
			var ret = false;
			if (type == ActionType.Naught) return ret;

			switch (type)
			{
				// View scrolling is always available in check mode. The second ScrollView argument
				// is true only for the Fast variants and the third only for the BothAxes variants.
				case ActionType.ScrollUpBothAxes:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollUp, false, true);
					else
						ret = true;
					break;

				case ActionType.ScrollDownBothAxes:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollDown, false, true);
					else
						ret = true;
					break;

				case ActionType.ScrollDownFastBothAxes:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollDown, true, true);
					else
						ret = true;
					break;

				case ActionType.ScrollUpFastBothAxes:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollUp, true, true);
					else
						ret = true;
					break;

				case ActionType.CaptureKeyboardZoomBorder:
					ret = UpdateHitZone(lastMousePosition, check_only);
					break;

				case ActionType.ToggleCursors:
					// This branch runs only when check_only is false, so ApplyCursorToggle always
					// receives false.
					if (!check_only)
						ret = ApplyCursorToggle(check_only);
					else
						ret = true;
					break;

				case ActionType.ShowProperties:
					if (!check_only)
					{
						ShowPropertiesEditor();
					}
					ret = true;
					break;

				case ActionType.ToggleShowLegend:
					if (!check_only)
					{
						legendSwitch.Toggle();
					}
					ret = true;
					break;

				case ActionType.CopyToClipboard:
					if (!check_only)
					{
						CopyClientAreaToClipboard();
					}
					ret = true;
					break;

				// Floating can be toggled only while cursors are enabled.
				case ActionType.ToggleCursorsFloating:
					if (!check_only)
					{
						cursorSet.Floating.Toggle();
						ret = true;
					}
					else
						ret = cursorSet.Enable.IsOn();
					break;

				case ActionType.ToggleYAxis:
					ret = TrySwitchActiveAxis(check_only);
					break;

				// Cursor scroll actions pass check_only through, so the handler chosen by
				// cursorModeActive decides availability as well as doing the move.
				case ActionType.ScrollCursorDownFast:
					if (this.cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollDown, true, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollDown, true, check_only);
					break;

				case ActionType.ScrollCursorDown:
					if (cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollDown, false, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollDown, false, check_only);
					break;

				// Zoom-rectangle resizing is given as a scroll direction: width shrinks with
				// ScrollLeft and grows with ScrollRight; height grows with ScrollUp and shrinks
				// with ScrollDown.
				case ActionType.DecreaseZoomRectangleWidth:
					ret = ZoomByAction(ActionType.ScrollLeft, check_only);
					break;

				case ActionType.ScrollCursorUp:
					if (this.cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollUp, false, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollUp, false, check_only);
					break;

				case ActionType.ReleaseKeyboardZoomBorder:
					ret = ClearHitZone(check_only);
					break;

				case ActionType.ScrollCursorRightFast:
					if (this.cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollRight, true, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollRight, true, check_only);
					break;

				case ActionType.ScrollCursorUpFast:
					if (this.cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollUp, true, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollUp, true, check_only);
					break;

				case ActionType.ScrollLeftFast:
					if (!check_only)
						ret
							=
							ScrollView(ActionType.ScrollLeft, true, false);
					else
						ret = true;
					break;

				case ActionType.ExitKeyboardZoom:
					ret = PanAxis(false, check_only);
					break;

				case ActionType.EnterKeyboardZoom:
					ret = BeginSelection(check_only);
					break;

				case ActionType.ExitKeyboardZoomBothAxes:
					ret = PanAxis(true, check_only);
					break;

				case ActionType.ScrollDown:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollDown, false, false);
					else
						ret = true;
					break;

				case ActionType.ScrollDownFast:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollDown, true, false);
					else
						ret = true;
					break;

				case ActionType.CancelKeyboardZoom:
					ret = ResetTracking(check_only);
					break;

				case ActionType.ScrollRightFast:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollRight, true, false);
					else
						ret = true;
					break;

				case ActionType.ScrollUp:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollUp, false, false);
					else
						ret = true;
					break;

				case ActionType.ScrollCursorLeft:
					if (cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollLeft, false, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollLeft, false, check_only);
					break;

				case ActionType.ScrollRight:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollRight, false, false);
					else
						ret = true;
					break;

				case ActionType.ScrollUpFast:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollUp, true, false);
					else
						ret = true;
					break;

				// Mouse-driven actions use the stored lastMousePosition rather than a position
				// taken from the triggering event.
				case ActionType.MoveCursor:
					ret = TrySetCursorFromPoint(lastMousePosition, true, check_only);
					break;

				case ActionType.ZoomOut:
					ret = ZoomOut(check_only);
					break;

				case ActionType.ExitZoom:
					ret = UpdateAxisRange(false, check_only);
					break;

				case ActionType.ExitZoomBothAxes:
					ret = UpdateAxisRange(true, check_only);
					break;

				case ActionType.AutoScale:
					if (!check_only)
						AutoScaleAxes();
					ret = true;
					break;

				case ActionType.ToggleBitmapMode:
					if (!check_only)
						BitmapModeSwitch.Toggle();
					ret = true;
					break;

				case ActionType.EnterMouseZoom:
					ret = BeginMouseZoom(lastMousePosition, check_only);
					break;

				case ActionType.CancelZoom:
					ret = EndSelection(check_only);
					break;

				case ActionType.IncreaseZoomRectangleHeight:
					ret = ZoomByAction(ActionType.ScrollUp, check_only);
					break;

				case ActionType.MoveKeyboardZoomBorder:
					ret = MoveSelectionEdge(lastMousePosition, check_only);
					break;

				case ActionType.DecreaseZoomRectangleHeight:
					ret = ZoomByAction(ActionType.ScrollDown, check_only);
					break;

				case ActionType.IncreaseZoomRectangleWidth:
					ret = ZoomByAction(ActionType.ScrollRight, check_only);
					break;

				case ActionType.CursorOnOff:
				{
					if (!check_only)
					{
						cursorSet.Enable.Toggle();
					}
					ret = true;
				}
					break;

				case ActionType.MoveZoomRectangle:
					ret = ExtendSelection(lastMousePosition, check_only);
					break;

				case ActionType.OriginalScale:
					if (!check_only)
					{
						RescaleAxes();
					}
					ret = true;
					break;

				case ActionType.ScrollLeft:
					if (!check_only)
						ret = ScrollView(ActionType.ScrollLeft, false, false);
					else
						ret = true;
					break;

				case ActionType.ScrollCursorLeftFast:
					if (cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollLeft, true, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollLeft, true, check_only);
					break;

				case ActionType.ScrollCursorRight:
					if (this.cursorModeActive)
						ret = ScrollByAction(ActionType.ScrollRight, false, check_only);
					else
						ret = HandleScrollAction(ActionType.ScrollRight, false, check_only);
					break;

				default:
					break;
			}
			return ret;
		}

		/// <summary>
		/// Converts the selection rectangle's edges to data coordinates, always using y axis 0.
		/// Because y is measured up from the plot bottom, the rectangle's Bottom gives
		/// currentScale.bottom, the smaller value on an increasing axis.
		/// </summary>
		private void UpdateScaleFromArea()
		{
			currentScale.left = PixelToSnappedX(SelectionRect.Left);
			currentScale.right = PixelToSnappedX(SelectionRect.Right);

			currentScale.bottom = PixelToSnappedY(SelectionRect.Bottom, 0);
			currentScale.top = PixelToSnappedY(SelectionRect.Top, 0);
		}

		/// <summary>
		/// Replaces the active axis range with the given box, saving the current range first so
		/// ZoomOut can return to it, then raises ScaleChanged.
		/// </summary>
		internal void SetScale(double x_min, double y_min, double x_max, double y_max, bool forceOverwrite)
		{
			BoundingBox newInfo =
				new BoundingBox(x_min, y_min, x_max, y_max);
			this.PushScaleHistory(newInfo, forceOverwrite);

			// Fire event
			this.OnScaleChanged();
		}

		/// <summary>
		/// The current range is inserted at index 0, so each history is newest-first; the save must
		/// come before ApplyRange or the old range would be lost.
		/// </summary>
		private void PushScaleHistory(BoundingBox newInfo, bool forceOverwrite)
		{
			scaleHistory[ActiveAxis.Index].Insert(0, new ItemState(CreateRange(ActiveAxis.Index), forceOverwrite));

			// set new axes scales
			ApplyRange(newInfo, ActiveAxis.Index);
		}

		/// <summary>
		/// Zooming out is unavailable while BitmapModeSwitch is on. ScaleChanged fires only when a
		/// history entry was actually restored.
		/// </summary>
		internal bool ZoomOut(bool check_only)
		{
			// The check looks only at bitmap mode, not at history, so it can pass while the real
			// call returns false on an empty history.
			if (check_only)
				return !BitmapModeSwitch.IsOn();
			if (BitmapModeSwitch.IsOn() || !this.RestoreScaleHistory())
				return false;
			else
			{
				OnScaleChanged();
				return true;
			}
		}

		/// <summary>
		/// Pops the newest entry of the active axis history and applies it. When that entry's
		/// IsActive is set, the newest entry of the other axis, index 1 minus the active one, is
		/// popped and applied as well. That history must hold an entry, since reading index 0 of an
		/// empty ArrayList throws.
		/// </summary>
		private bool RestoreScaleHistory()
		{
			if (HasScaleHistory())
			{
				ArrayList history = scaleHistory[this.ActiveAxis.Index];
				ItemState entry = (ItemState)history[0];
				history.RemoveAt(0);
				ApplyRange(entry.Target, this.ActiveAxis.Index);
				if (entry.IsActive)
				{
					// restore the other axis as well
					ArrayList otherHistory = scaleHistory[1 - this.ActiveAxis.Index];
					entry = (ItemState)otherHistory[0];
					otherHistory.RemoveAt(0);
					ApplyRange(entry.Target, 1 - this.ActiveAxis.Index);
				}
				return true;
			}
			else
				return false;
		}
		#endregion
		
	}
}
