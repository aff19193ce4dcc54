/*
 * Maps user input on the plot control to plot actions, and exposes axis and active-axis settings
 * to client code. Action is a dictionary keyed by a packed int built from a UI message, a key or
 * button value and the Shift, Control and Alt flags. Each key holds an ActionTypeCollection, so
 * one input can carry several actions. Its constructor installs the default bindings, and later
 * Set or Add calls can rebind them. Axes and ActiveYAxis hold the owning DynaPlot or a callback
 * from it and forward reads and operations to it. ActiveYAxis reports index changes through that
 * callback.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using XenoCode.Utility;
using XenoCode.UIHelpers.ToolBoxes;
using DataSeries;

namespace DynaPlot
{
	#region Actions

/// <summary>
/// Browsable(false) keeps this out of the designer's property grid.
/// </summary>
[BrowsableAttribute(false)]
public class Action : System.Collections.DictionaryBase
{
	/// <summary>
	/// The owning plot supplies this handler, and CallActionFunction returns its result unchanged.
	/// A null handler would make that call throw.
	/// </summary>
	private DynaPlot.ActionPermittedHandler permittedHandler;
	
	internal Action(DynaPlot.ActionPermittedHandler handler)
	{
		permittedHandler = handler;
		
		// A later Set call on the same message, modifiers and key replaces an earlier one, so the
		// order of this list decides which binding wins. Only Add calls stack a second action on a
		// combination.
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.T, ActionType.ZoomOut);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.C, ActionType.CursorOnOff);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.A, ActionType.AutoScale);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.O, ActionType.OriginalScale);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.B, ActionType.ToggleBitmapMode);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.L, ActionType.ToggleShowLegend);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Z, ActionType.EnterKeyboardZoom);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Enter, ActionType.ExitKeyboardZoom);
		SetActionEntry(UIMessage.KEYDOWN, true, false, false, Keys.Enter, ActionType.ExitKeyboardZoomBothAxes);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Escape, ActionType.CancelZoom);
		// Escape also leaves the keyboard zoom; CancelZoom only ends a mouse drag.
		AddActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Escape, ActionType.CancelKeyboardZoom);
		
		// The second flag is Control. With Control, the arrows, Home and End scroll the view.
		// Adding Shift leaves horizontal scrolling unchanged but switches vertical scrolls to
		// their both-axes variants. Plain and Shift-only arrows are bound further down to cursor
		// moves.
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.Left, ActionType.ScrollLeft);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.Left, ActionType.ScrollLeft);
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.Home, ActionType.ScrollLeftFast);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.Home, ActionType.ScrollLeftFast);
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.Right, ActionType.ScrollRight);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.Right, ActionType.ScrollRight);
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.End, ActionType.ScrollRightFast);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.End, ActionType.ScrollRightFast);
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.Up, ActionType.ScrollUp);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.Up, ActionType.ScrollUpBothAxes);
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.PageUp, ActionType.ScrollUpFast);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.PageUp, ActionType.ScrollUpFastBothAxes);
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.Down, ActionType.ScrollDown);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.Down, ActionType.ScrollDownBothAxes);
		SetActionEntry(UIMessage.KEYDOWN, false, true, false, Keys.PageDown, ActionType.ScrollDownFast);
		SetActionEntry(UIMessage.KEYDOWN, true, true, false, Keys.PageDown, ActionType.ScrollDownFastBothAxes);
		
		// For wheel messages the key slot holds LButton or RButton to tell the two scroll
		// directions apart. With Control held, the wheel scrolls horizontally instead of
		// vertically.
		SetActionEntry(UIMessage.MOUSEWHEEL, false, false, false, Keys.LButton, ActionType.ScrollUp);
		SetActionEntry(UIMessage.MOUSEWHEEL, false, false, false, Keys.RButton, ActionType.ScrollDown);
		SetActionEntry(UIMessage.MOUSEWHEEL, false, true, false, Keys.LButton, ActionType.ScrollRight);
		SetActionEntry(UIMessage.MOUSEWHEEL, false, true, false, Keys.RButton, ActionType.ScrollLeft);
		
		// A Control-drag draws a zoom rectangle: the button down enters it, moves resize it and
		// the button up ends it, on both axes when Shift is also held. A plain button up cancels
		// any zoom in progress.
		SetActionEntry(UIMessage.LBUTTONDOWN, false, true, false, Keys.None, ActionType.EnterMouseZoom);
		SetActionEntry(UIMessage.LBUTTONDOWN, true, true, false, Keys.None, ActionType.EnterMouseZoom);
		SetActionEntry(UIMessage.LBUTTONUP, false, true, false, Keys.None, ActionType.ExitZoom);
		SetActionEntry(UIMessage.LBUTTONUP, false, false, false, Keys.None, ActionType.CancelZoom);
		SetActionEntry(UIMessage.LBUTTONUP, true, true, false, Keys.None, ActionType.ExitZoomBothAxes);
		SetActionEntry(UIMessage.LBUTTONDOWN, false, false, false, Keys.None, ActionType.MoveCursor);
		SetActionEntry(UIMessage.MOUSEMOVE, false, true, false, Keys.None, ActionType.MoveZoomRectangle);
		SetActionEntry(UIMessage.MOUSEMOVE, true, true, false, Keys.None, ActionType.MoveZoomRectangle);
		// For mouse moves the key slot carries the held button. LButton here means a drag with the
		// left button down, while Keys.None means a move with no button pressed.
		SetActionEntry(UIMessage.MOUSEMOVE, false, false, false, Keys.LButton, ActionType.MoveCursor);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Tab, ActionType.ToggleCursors);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.F, ActionType.CaptureKeyboardZoomBorder);
		
		#region ScrollCursor
		
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Left, ActionType.ScrollCursorLeft);
		SetActionEntry(UIMessage.KEYDOWN, true, false, false, Keys.Left, ActionType.ScrollCursorLeftFast);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Right, ActionType.ScrollCursorRight);
		SetActionEntry(UIMessage.KEYDOWN, true, false, false, Keys.Right, ActionType.ScrollCursorRightFast);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Up, ActionType.ScrollCursorUp);
		SetActionEntry(UIMessage.KEYDOWN, true, false, false, Keys.Up, ActionType.ScrollCursorUpFast);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Down, ActionType.ScrollCursorDown);
		SetActionEntry(UIMessage.KEYDOWN, true, false, false, Keys.Down, ActionType.ScrollCursorDownFast);
		
		#endregion
		
		#region ZoomRectangle

		// The third flag is Alt: Alt plus an arrow resizes the zoom rectangle from the keyboard.
		SetActionEntry(UIMessage.KEYDOWN, false, false, true, Keys.Left, ActionType.DecreaseZoomRectangleWidth);
		SetActionEntry(UIMessage.KEYDOWN, false, false, true, Keys.Right, ActionType.IncreaseZoomRectangleWidth);
		SetActionEntry(UIMessage.KEYDOWN, false, false, true, Keys.Up, ActionType.IncreaseZoomRectangleHeight);
		SetActionEntry(UIMessage.KEYDOWN, false, false, true, Keys.Down, ActionType.DecreaseZoomRectangleHeight);
		
		#endregion
		
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.I, ActionType.CopyToClipboard);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.P, ActionType.ShowProperties);
		SetActionEntry(UIMessage.KEYDOWN, false, false, false, Keys.Y, ActionType.ToggleYAxis);
		
		// These Add calls must come after the Set calls for the same combinations (the plain mouse
		// down, mouse up and left-drag bindings above). A plain mouse down then runs MoveCursor
		// and CaptureKeyboardZoomBorder, and a left-drag runs MoveCursor and
		// MoveKeyboardZoomBorder. Using Set here would drop the cursor action.
		AddActionEntry(UIMessage.LBUTTONDOWN, false, false, false, Keys.None, ActionType.CaptureKeyboardZoomBorder);
		AddActionEntry(UIMessage.LBUTTONUP, false, false, false, Keys.None, ActionType.ReleaseKeyboardZoomBorder);
		// No earlier binding uses the plain, button-free move, so Set here starts a fresh group.
		SetActionEntry(UIMessage.MOUSEMOVE, false, false, false, Keys.None, ActionType.MoveKeyboardZoomBorder);
		AddActionEntry(UIMessage.MOUSEMOVE, false, false, false, Keys.LButton, ActionType.MoveKeyboardZoomBorder);
	}
	
	/// <summary>
	/// Returns null both for key 0, which SetEntry never stores, and for combinations with no
	/// binding, so callers must check for null before running actions.
	/// </summary>
	internal ActionTypeCollection GetActionGroup(int entryKey)
	{
		if (entryKey == 0 || !Dictionary.Contains(entryKey))
			return null;
		else
			return (ActionTypeCollection) Dictionary[entryKey];
	}
	
	/// <summary>
	/// Puts the message in bits 16 and up, adds the key code in the low bits, and sets bits 24, 25
	/// and 26 for Shift, Control and Alt. For example, Control plus Keys.Left (37) gives (message
	/// &lt;&lt; 16) + 37 + 0x02000000. Holding Shift as well raises the modifier part to
	/// 0x03000000.
	/// </summary>
	internal static int MakeEntryKey(UIMessage message, bool shift, bool control, bool alt, Keys key)
	{
		int result = (int) message << 16;
		
		Keys code = key;
		
		result += (int) code;
		
		if (shift)
			result += 0x01000000;
		
		if (control)
			result += 0x02000000;
		
		if (alt)
		{
			result += 0x04000000;
		}
		
		return result;
	}
	
	/// <summary>
	/// Runs the handler for one action type and returns its answer; the bindings are not consulted.
	/// </summary>
	public bool CallActionFunction(ActionType actionType)
	{
		return permittedHandler(actionType);
	}
	
	public void SetActionEntry(UIMessage message, bool shift, bool control, bool alt, Keys key, ActionType actionType)
	{
		SetEntry(message, shift, control, alt, key, actionType, false);
	}
	
	public void AddActionEntry(UIMessage message, bool shift, bool control, bool alt, Keys key, ActionType actionType)
	{
		SetEntry(message, shift, control, alt, key, actionType, true);
	}
	
	/// <summary>
	/// SetActionEntry calls this with append false and AddActionEntry with append true. A packed
	/// key of 0 is ignored.
	/// </summary>
	private void SetEntry(UIMessage message, bool shift, bool control, bool alt, Keys key, ActionType actionType, bool append)
	{
		int dictEntryID = MakeEntryKey(message, shift, control, alt, key);
		
		if (dictEntryID == 0)
			return;
		
		switch (actionType)
		{
			// Binding ActionType.Naught deletes every action on that key combination instead of
			// storing it.
			case ActionType.Naught:
				Dictionary.Remove(dictEntryID);
				return;
		}
		
		ActionTypeCollection thisActionDictEntry = GetActionGroup(dictEntryID);
		
		if (thisActionDictEntry == null)
			thisActionDictEntry = new ActionTypeCollection();
		else
		{
			// The group is taken out and added back because Dictionary.Add throws when the key
			// already exists. Without append, the old actions are cleared so the new action
			// replaces them.
			Dictionary.Remove(dictEntryID);
			
			if (!append)
				thisActionDictEntry.Clear();
		}
		
		thisActionDictEntry.AddAction(actionType);
		
		Dictionary.Add(dictEntryID, thisActionDictEntry);
	}
}

	#endregion
	#region EventArgs
	
/// <summary>
/// Carries no data, and the internal constructor keeps creation inside this assembly.
/// </summary>
public class AutoScaleEventArgs : System.EventArgs
{
	internal AutoScaleEventArgs()
	{
		
	}
}

	#endregion
	#region Axes
	
/// <summary>
/// Every member forwards to the owning DynaPlot, so this class holds no axis state of its own.
/// </summary>
[BrowsableAttribute(false)]
public class Axes
{
	
	private DynaPlot plot;
	
	internal Axes(DynaPlot owner)
	{
		plot = owner;
	}
	
	
	public ToggleSwitch BitmapMode
	{
		get { return plot.BitmapModeSwitch; }
	}
	
	
	/// <summary>
	/// Content visibility makes the designer serialize the axis's own properties instead of
	/// assigning the Axis object.
	/// </summary>
	[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
	public Axis XAxis
	{
		get { return plot.XAxis; }
	}
	
	
	[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
	public Axis YAxis
	{
		// YAxis and Y1Axis are entries 0 and 1 of the plot's YAxes.
		get { return plot.YAxes[0]; }
	}
	
	
	[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
	public Axis Y1Axis
	{
		get { return plot.YAxes[1]; }
	}
	
	
	public ActiveYAxis ActiveYAxis
	{
		get { return plot.ActiveAxis; }
	}
	
	
	/// <summary>
	/// Passes false to the plot's ZoomOut and returns its result. CanZoomOut reports whether the
	/// plot has scale history to step back through.
	/// </summary>
	public bool ZoomOut()
	{
		return plot.ZoomOut(false);
	}
	
	
	public void ZoomIn(double x1, double y1, double x2, double y2)
	{
		// The plot takes left, top, right, bottom: (x1, y1) and (x2, y2) are the lower left and
		// upper right corners.
		plot.SetScale(x1, y2, x2, y1, false);
	}
	
	
	public bool CanZoomOut()
	{
		return plot.HasScaleHistory();
	}
	
	
	public void AutoScale()
	{
		plot.AutoScaleAxes();
	}
	
	
	public void RestoreOriginalScale()
	{
		plot.RescaleAxes();
	}
	
	
	public void SetOriginalScale()
	{
		plot.SaveAxisRanges();
	}
	
	
	/// <summary>
	/// Returns null for any AxisType other than X, Y and Y1.
	/// </summary>
	internal Axis GetAxis(AxisType axisType)
	{
		Axis result = null;
		
		switch (axisType)
		{
			case AxisType.Y:
				result = YAxis;
				break;
			
			case AxisType.Y1:
				result = Y1Axis;
				break;
			
			case AxisType.X:
				result = XAxis;
				break;
		}
		
		return result;
	}
}
	#endregion
	#region ActiveYAxis
	
/// <summary>
/// Tracks which of the two Y axes is active and how its border is highlighted.
/// </summary>
public class ActiveYAxis
{
	
	private int index = 0;
	
	private bool highlightBorderVisible = true;
	
	private Color highlightBorderColor = Color.Blue;
	
	private int highlightBorderWidth = 1;
	
	/// <summary>
	/// Called with false after each index change. The handler passed to the constructor must be
	/// non-null, since Index and Toggle invoke it directly.
	/// </summary>
	private DynaPlot.BoolChangedHandler changedHandler = null;
	
	internal ActiveYAxis(DynaPlot.BoolChangedHandler handler)
	{
		changedHandler = handler;
	}
	
	
	public int Index
	{
		get { return index; }
		// Stores the value without a range check and then notifies the plot. The highlight
		// properties below do not notify.
		set
		{
			index = value;
			changedHandler.Invoke(false);
		}
	}
	
	
	public bool HighlightBorderVisible
	{
		get { return highlightBorderVisible; }
		set { highlightBorderVisible = value; }
	}
	
	
	public Color HighlightBorderColor
	{
		get { return highlightBorderColor; }
		set { highlightBorderColor = value; }
	}
	
	
	public int HighlightBorderWidth
	{
		get { return highlightBorderWidth; }
		set { highlightBorderWidth = value; }
	}
	
	
	public void Toggle()
	{
		// Any index other than 0 toggles to 0, so an index of 5 becomes 0, and then 1 on the next
		// call.
		index = (index == 0) ? 1 : 0;
		changedHandler.Invoke(false);
	}
}
	#endregion
}
