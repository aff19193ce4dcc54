using System;

namespace DynaPlot
{
/// <summary>
/// Provides data for the <see cref="IntPlot.ExecutingUserAction"/> event.
/// </summary>
/// <remarks>
/// If the <see cref="IntPlot.ExecutingUserAction"/> event is defined, the event occurs after a mouse gesture has been recognized by <see cref="IntPlot"/>, but before any predefined action is performed.  This gives you a chance to either execute your own action in lieu of the predefined action or to add additional commands to it.  If any changes were performed and you would like these to be undone, call <see cref="IntPlot.Undo"/>.<br/><br/>
/// When you write an event handling routine for the <see cref="IntPlot.ExecutingUserAction"/> event, implement an overload that takes <see cref="ExecutingUserActionEventArgs"/> as arguments.
/// </remarks>
public class ExecutingUserActionEventArgs : System.EventArgs {

/// <summary>
/// The ActionType for which the <see cref="IntPlot.ExecutingUserAction"/> event was raised.
/// </summary>
public ActionType Action
{
get
{
return action;
}
set
{
action = value;
}
}

private ActionType action;

internal ExecutingUserActionEventArgs(ref ActionType action) {
this.action = action;
}
}
}
