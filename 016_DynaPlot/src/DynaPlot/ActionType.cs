namespace DynaPlot
{
	/// <summary>
	/// This type defines the reason why, or trigger by which, the ActionRequest event has
	/// been fired and the Action delegate is called.
	/// </summary>
	public enum ActionType
	{
		Naught,
		ZoomOut,
		CursorOnOff,
		AutoScale,
		OriginalScale,
		EnterMouseZoom,
		ExitZoom,
		CancelZoom,
		MoveZoomRectangle,
		MoveCursor,
		ToggleBitmapMode,
		ScrollLeft,
		ScrollLeftFast,
		ScrollRight,
		ScrollRightFast,
		ScrollUp,
		ScrollUpFast,
		ScrollDown,
		ScrollDownFast,
		ScrollCursorLeft,
		ScrollCursorLeftFast,
		ScrollCursorRight,
		ScrollCursorRightFast,
		ScrollCursorUp,
		ScrollCursorUpFast,
		ScrollCursorDown,
		ScrollCursorDownFast,
		ToggleCursors,
		ToggleShowLegend,
		EnterKeyboardZoom,
		ExitKeyboardZoom,
		CancelKeyboardZoom,
		DecreaseZoomRectangleWidth,
		IncreaseZoomRectangleWidth,
		IncreaseZoomRectangleHeight,
		DecreaseZoomRectangleHeight,
		ToggleCursorsFloating,
		CopyToClipboard,
		ShowProperties,
		ToggleYAxis,
		ExitZoomBothAxes,
		ExitKeyboardZoomBothAxes,
		ScrollUpBothAxes,
		ScrollUpFastBothAxes,
		ScrollDownBothAxes,
		ScrollDownFastBothAxes,
		CaptureKeyboardZoomBorder,
		ReleaseKeyboardZoomBorder,
		MoveKeyboardZoomBorder
	};
}
