/*
 * Holds cursor settings and state for two cursors, each tracked by one LockState in cursorStates
 * and chosen by activeIndex. Chart-affecting changes are not applied here. Setting the active
 * index or the curve and point locks, and calling Move, forward to handler delegates given to the
 * constructor, and the public getters read back from cursorStates. The Floating and Enable
 * switches share the constructor's toggle handler. UpdateComputedSize turns a size measure into a
 * clamped cursor size that GetComputedSize returns.
 */
using System;
using DataSeries;

namespace DynaPlot
{
  /// <summary>
  /// 
  /// </summary>
  public class Cursors
  {
    private ToggleSwitch m_FloatingCursor;
    private ToggleSwitch m_CursorEnable;
    private CursorType m_CursorType;

    private int m_MinSize;
    private int m_MaxSize;
    int m_SizingFactor;
    private int m_CurrentCursorSize;
    internal int activeIndex;

    private DynaPlot.IndexHandler m_CursorIndexFn;
    private DynaPlot.IndexValueHandler m_LockCurveFn;
    private DynaPlot.RangeHandler m_MoveCursorFn;

    int m_nCursorsVis = 0;
    int m_CurveLocked = -1;
    int m_CursorLocked = -1;
    /// <summary>
    /// One lock state per cursor. activeIndex selects the entry, so it must be 0 or 1, or the array
    /// access throws.
    /// </summary>
    internal LockState[] cursorStates = new LockState[2];

    internal Cursors(DynaPlot.ToggleSwitchHandler Chart,
      DynaPlot.IndexHandler CursorIndexFn,
      DynaPlot.BoolChangedHandler RedrawFn,
      DynaPlot.IndexValueHandler LockCurveFn,
      DynaPlot.RangeHandler MoveCursorFn
    )
    {
      cursorStates[0] = new LockState();
      cursorStates[1] = new LockState();
      
      // Both switches start off and report through the same toggle handler.
      m_FloatingCursor = new ToggleSwitch(false, Chart);
      m_CursorEnable = new ToggleSwitch(false, Chart);

      m_CursorIndexFn = CursorIndexFn;
      m_LockCurveFn = LockCurveFn;
      m_MoveCursorFn = MoveCursorFn;

      m_CursorType = CursorType.HairCross;
      m_MinSize = 3;
      m_MaxSize = 6;
      m_SizingFactor = 50;
    }

    /// <summary>
    /// 
    /// </summary>
    public CursorType Type
    {
      // Unlike Border and Background, these setters notify no handler. MinSize, MaxSize and
      // SizingFactor take effect only at the next UpdateComputedSize.
      set { m_CursorType = value; }
      get { return m_CursorType; }
    }

    /// <summary>
    /// 
    /// </summary>
    public int MinSize
    {
      set { m_MinSize = value; }
      get { return m_MinSize; }
    }

    /// <summary>
    /// 
    /// </summary>
    public int MaxSize
    {
      set { m_MaxSize = value; }
      get { return m_MaxSize; }
    }

    /// <summary>
    /// 
    /// </summary>
    public int SizingFactor
    {
      set { m_SizingFactor = value; }
      get { return m_SizingFactor; }
    }

    /// <summary>
    /// 
    /// </summary>
    public ToggleSwitch Floating
    {
      get { return m_FloatingCursor; }
    }

    /// <summary>
    /// 
    /// </summary>
    public ToggleSwitch Enable
    {
      get { return m_CursorEnable; }
    }

    #region internal
    internal void UpdateComputedSize(int d)
    {
      // d is scaled in thousandths, then clamped to the maximum and then the minimum. With factor
      // 50, d = 200 gives 10, which is cut to 6, and d = 40 gives 2, which is raised to 3. Because
      // the minimum is applied last, it wins if MinSize exceeds MaxSize.
      m_CurrentCursorSize = d * m_SizingFactor / 1000;
      if (m_CurrentCursorSize > m_MaxSize)
        m_CurrentCursorSize = m_MaxSize;
      if (m_CurrentCursorSize < m_MinSize)
        m_CurrentCursorSize = m_MinSize;
    }

    internal int GetComputedSize() { return m_CurrentCursorSize; }

    internal int ShownCount
    {
      get { return m_nCursorsVis; }
      set { m_nCursorsVis = value; }
    }
    /// <summary>
    /// 
    /// </summary>
    public int ActiveCursorIndex
    {
      get { return activeIndex; }
      // The setter only forwards the value to the index handler and does not assign activeIndex,
      // so the getter reports whatever activeIndex currently holds.
      set { m_CursorIndexFn(value); }
    }

    /// <summary>
    /// 
    /// </summary>
    public double PositionX
    {
      get
      {
        double dblX = 0.0;

        // With no cursor shown, the position reads 0.0 instead of the active cursor's last stored
        // X. PositionY follows the same rule.
        if (m_nCursorsVis > 0)
        {
          dblX = cursorStates[activeIndex].m_OldX;
        }
        return dblX;
      }
    }

    /// <summary>
    /// 
    /// </summary>
    public double PositionY
    {
      get
      {
        double dblY = 0.0;

        if (m_nCursorsVis > 0)
        {
          dblY = cursorStates[activeIndex].m_OldY;
        }
        return dblY;
      }
    }

    /// <summary>
    /// Lock a certain cruve
    /// -1: unlock, 0...n curve number
    /// </summary>
    public int LockCurve
    {
      set
      {
        // The handler gets the new curve together with the active cursor's point lock; setting
        // the same value again does not call it.
        if (cursorStates[activeIndex].m_nLockedToCurve != value)
        {
          m_LockCurveFn(value, cursorStates[activeIndex].m_nLockIndex);
          m_CurveLocked = value;
        }
      }
      get { return cursorStates[activeIndex].m_nLockedToCurve; }
    }

    /// <summary>
    /// Lock a certain cruve
    /// -1: unlock, 0...n curve number
    /// have to set both cursors to set a lock
    /// </summary>
    public int LockIndex
    {
      set
      {
        // As in LockCurve, the handler gets both values, here the active cursor's curve plus the
        // new index, and is skipped when the index is unchanged. This setter does not write
        // cursorStates, so the getter reads whatever the handler leaves there.
        if (cursorStates[activeIndex].m_nLockIndex != value)
        {
          m_LockCurveFn(cursorStates[activeIndex].m_nLockedToCurve, value);
          m_CursorLocked = value;
        }
      }
      get { return cursorStates[activeIndex].m_nLockIndex; }
    }

		/// <summary>
		/// 
		/// </summary>
		/// <param name="x"></param>
		/// <param name="y"></param>
    public void Move(double x, double y)
    {
      // The coordinates go to the move handler unchanged, and no cursor state is updated here.
      m_MoveCursorFn(x, y);
    }
    #endregion
  }
}
