using System;

namespace DynaPlot
{
/// <summary>
/// Provides data for the <see cref="IntPlot.ExecutedUserAction"/> event.
/// </summary>
/// <remarks>
/// If the <see cref="IntPlot.ExecutedUserAction"/> event is defined, the event occurs after a mouse gesture has been recognized by <see cref="IntPlot"/>, but before any predefined action is performed.  Inside your event handler you may call <see cref="IntPlot.AbortLastAction"/> to cancel the predefined action.  If any changes were performed and you would like these to be undone, call <see cref="IntPlot.Undo"/>.<br/><br/>
/// When you write an event handling routine for the <see cref="IntPlot.ExecutedUserAction"/> event, implement an overload that takes <see cref="ExecutedUserActionEventArgs"/> as arguments.
/// </remarks>
public class ExecutedUserActionEventArgs : System.EventArgs {

/// <summary>
/// The ActionType for which the <see cref="IntPlot.ExecutedUserAction"/> event was raised.
/// </summary>
public ActionType Action
{
get
{
return action;
}
}

private ActionType action;

internal ExecutedUserActionEventArgs(ActionType action) {
this.action = action;
}
}
}
