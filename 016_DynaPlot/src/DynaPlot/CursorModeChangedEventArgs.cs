using System;

namespace DynaPlot
{
  /// <summary>
  /// Cursor mode changed event
  /// </summary>
  public class CursorModeChangedEventArgs : EventArgs
  {
    private bool m_Mode;
    /// <summary>
    /// Mode is reported to handlers as State.
    /// </summary>
    internal CursorModeChangedEventArgs(bool Mode)
    {
      m_Mode = Mode;
    }

    /// <summary>
    /// 
    /// </summary>
    public bool State
    {
      get { return m_Mode; }
    }
  }
}
