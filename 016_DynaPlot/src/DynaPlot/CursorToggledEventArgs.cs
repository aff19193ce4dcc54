/*
 * Event data with no values, which only this assembly can construct.
 */
using System;

namespace DynaPlot
{
  /// <summary>
  /// ctor
  /// </summary>
  public class CursorToggledEventArgs : EventArgs
  {
    internal CursorToggledEventArgs()
    {
    }
  }
}
