using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region User actions
		/// <summary>
		/// Key messages from ProcessCmdKey. WM_KEYDOWN and WM_SYSKEYDOWN (Alt held) both count as
		/// KEYDOWN, as in HandleKeyDown; WM_CHAR carries a character, not a key, and is left alone.
		/// Returns true when the key is bound, so the key is not handed on.
		/// </summary>
		private bool OnKeyDown_internal(Message msg)
		{
			if (msg.Msg == WmChar)
				return false;
			UIMessage message = (msg.Msg == WmKeyUp || msg.Msg == WmSysKeyUp) ? UIMessage.KEYUP : UIMessage.KEYDOWN;
			return DispatchUserMessage(message, (Keys)(int)msg.WParam | Control.ModifierKeys);
		}

		/// <summary>
		/// Runs the actions bound to the message and to keyData: the key code in its low bits and
		/// Shift, Control and Alt in its modifier bits. Returns false when nothing is bound.
		/// </summary>
		internal bool DispatchUserMessage(UIMessage message, Keys keyData)
		{
			ActionTypeCollection actions = Action.GetActionGroup(Action.MakeEntryKey(message, (keyData & Keys.Shift) != 0,
				(keyData & Keys.Control) != 0, (keyData & Keys.Alt) != 0, keyData & Keys.KeyCode));
			ExecuteActions(actions);
			return actions != null;
		}

		/// <summary>
		/// Mouse messages: the point becomes lastMousePosition, which the bound actions read.
		/// keyData holds the modifiers and the key slot of the action table: for MOUSEMOVE
		/// Keys.LButton while the left button is held, for MOUSEWHEEL Keys.LButton when the wheel
		/// turns up (away from the user) and Keys.RButton when it turns down.
		/// </summary>
		internal bool DispatchMouseMessage(UIMessage message, Point where, Keys keyData)
		{
			lastMousePosition = where;
			if (message == UIMessage.MOUSEMOVE)
			{
				UpdateCursor(where);
				UpdateLegendHover(where);
				HighlightMarkerAt(where);
				// A drag that nothing is bound to (the Control drag of the mouse zoom) is sent as a
				// plain move.
				if ((keyData & Keys.KeyCode) == Keys.LButton && DispatchUserMessage(message, keyData))
					return true;
				keyData &= Keys.Modifiers;
			}
			return DispatchUserMessage(message, keyData);
		}

		private void HandleMouseDown(object sender, MouseEventArgs e)
		{
			if (e.Button == MouseButtons.Left)
				DispatchMouseMessage(UIMessage.LBUTTONDOWN, e.Location, Control.ModifierKeys);
		}

		private void HandleMouseUp(object sender, MouseEventArgs e)
		{
			if (e.Button == MouseButtons.Left)
				DispatchMouseMessage(UIMessage.LBUTTONUP, e.Location, Control.ModifierKeys);
		}

		private void HandleMouseMove(object sender, MouseEventArgs e)
		{
			DispatchMouseMessage(UIMessage.MOUSEMOVE, e.Location,
				Control.ModifierKeys | ((e.Button & MouseButtons.Left) != 0 ? Keys.LButton : Keys.None));
		}

		private void HandleMouseWheel(object sender, MouseEventArgs e)
		{
			DispatchMouseMessage(UIMessage.MOUSEWHEEL, e.Location,
				Control.ModifierKeys | (e.Delta > 0 ? Keys.LButton : Keys.RButton));
		}

		/// <summary>
		/// Starts a drag zoom at the point, as BeginSelection starts the keyboard zoom: never during
		/// a drag, in keyboard zoom or in bitmap mode.
		/// </summary>
		private bool BeginMouseZoom(Point point, bool checkOnly)
		{
			if (checkOnly)
				return !isDragging && !cursorModeActive && !BitmapModeSwitch.IsOn();

			if (isDragging || cursorModeActive || BitmapModeSwitch.IsOn())
				return false;

			isDragging = true;
			frameDrawn = false;
			SelectionRect = new Rectangle(ClampToPlotArea(point), Size.Empty);
			return true;
		}
		#endregion

		#region Autoscale
		/// <summary>
		/// Sets the X axis and both Y axes to the extent of the data curves, tolerance curves and
		/// bitmaps.
		/// </summary>
		private void ReconnectCurvesToAxes()
		{
			AutoScaleSingleAxis(AxisType.X);
			AutoScaleSingleAxis(AxisType.Y);
			AutoScaleSingleAxis(AxisType.Y1);
		}

		/// <summary>
		/// Sets one axis to the extent of the data on it; bitmaps count for X and for Y axis 0. An
		/// axis with no data (or a single value) keeps its range.
		/// </summary>
		private void AutoScaleSingleAxis(AxisType axisType)
		{
			double min = double.MaxValue, max = -double.MaxValue;
			double otherMin = double.MaxValue, otherMax = -double.MaxValue;
			Axis axis = AxesPart.GetAxis(axisType);

			if (axisType == AxisType.X)
			{
				ComputeExtents(Curves, ref min, ref max, axis.ScaleType);
				ComputeExtents(toleranceCurves, ref min, ref max, axis.ScaleType);
				ComputeDataRange(ref min, ref max, ref otherMin, ref otherMax);
			}
			else
			{
				int index = axisType == AxisType.Y ? 0 : 1;
				TryComputeYRange(Curves, index, ref min, ref max, axis.ScaleType);
				TryComputeYRange(toleranceCurves, index, ref min, ref max, axis.ScaleType);
				if (index == 0)
					ComputeDataRange(ref otherMin, ref otherMax, ref min, ref max);
			}

			if (min < max)
			{
				axis.From = min;
				axis.To = max;
			}
		}
		#endregion
	}
}
