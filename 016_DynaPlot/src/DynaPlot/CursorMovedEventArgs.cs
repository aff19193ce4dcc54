using System;

namespace DynaPlot
{
  /// <summary>
  /// Cursor moved event on cursor move
  /// </summary>
  public class CursorMovedEventArgs : EventArgs
  {
    private double m_CursorX, m_CursorY;
    /// <summary>
    /// Cursor position passed to event handlers as X and Y.
    /// </summary>
    internal CursorMovedEventArgs(double X, double Y)
    {
      m_CursorX = X;
      m_CursorY = Y;
    }

    /// <summary>
    /// 
    /// </summary>
    public double X
    {
      get { return m_CursorX; }
    }

    /// <summary>
    /// 
    /// </summary>
    public double Y
    {
      get { return m_CursorY; }
    }
  }
}
