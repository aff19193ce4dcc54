/*
 * Holds the chart frame's normal and highlight styles and colors, plus the sizing settings used to
 * work out the frame width. After every setter it calls a BoolChangedHandler with false.
 * ComputeWidth turns the chart rectangle and a zoom factor into a pixel width. Save and Load
 * exchange a version-1 binary block whose field order must match between them.
 */
using System;
using System.Drawing;
using System.IO;
using DataSeries;

namespace DynaPlot
{
  /// <summary>
  /// 
  /// </summary>
  public class Border
  {
    private DynaPlot.BoolChangedHandler m_Chart;
    private BorderType m_Type = BorderType.FrameOut;
    private BorderType m_TypeHighlight = BorderType.FrameIn;
    private Color m_Color = Color.White;
    private Color m_ColorHighlight = Color.Blue;
    /// <summary>
    /// The width is taken in thousandths of the value DrawingUtils.minint returns for the
    /// rectangle's width and height, so 80 means 8 percent.
    /// </summary>
    private int m_SizingFactor = 80;
    /// <summary>
    /// Upper bound on the frame width before zoom; ComputeWidth multiplies it by the zoom factor.
    /// </summary>
    private int m_MaxWidth = 6;

    internal Border(DynaPlot.BoolChangedHandler Chart)
    {
      m_Chart = Chart;
    }

    /// <summary>
    /// 
    /// </summary>
    public BorderType Type
    {
      set
      {
        m_Type = value;
        m_Chart.Invoke(false);
      }
      get { return m_Type; }
    }

    /// <summary>
    /// 
    /// </summary>
    public BorderType TypeHighlight
    {
      set
      {
        m_TypeHighlight = value;
        m_Chart.Invoke(false);
      }
      get { return m_TypeHighlight; }
    }

    /// <summary>
    /// 
    /// </summary>
    public int MaxWidth
    {
      set
      {
        m_MaxWidth = value;
        m_Chart.Invoke(false);
      }
      get { return m_MaxWidth; }
    }

    /// <summary>
    /// 
    /// </summary>
    public int SizingFactor
    {
      set
      {
        m_SizingFactor = value;
        m_Chart.Invoke(false);
      }
      get { return m_SizingFactor; }
    }

    /// <summary>
    /// 
    /// </summary>
    public Color Color
    {
      set
      {
        m_Color = value;
        m_Chart.Invoke(false);
      }
      get { return m_Color; }
    }

    /// <summary>
    /// 
    /// </summary>
    public Color ColorHighlight
    {
      set
      {
        m_ColorHighlight = value;
        m_Chart.Invoke(false);
      }
      get { return m_ColorHighlight; }
    }

    #region internal
    // returns size of chart border in zoomed chart
    internal int ComputeWidth(Rectangle r, double zoom)
    {
      // BorderType.None returns 0 whatever the rectangle size or zoom.
      if (m_Type == BorderType.None)
        return 0;

      // Integer division truncates, and Math.Max keeps the width at 1 pixel or more. If minint
      // yields 300 with factor 80, 300*80/1000 = 24. If it yields 10, 800/1000 = 0, which becomes
      // 1.
      int l = Math.Max(1, DrawingUtils.minint(r.Width, r.Height) * m_SizingFactor / 1000);

      // The cap scales with zoom and is truncated. MaxWidth 6 at zoom 1 cuts 24 to 6, and at zoom
      // 2.5 it cuts 24 to 15. A cap below 1, such as 6 at zoom 0.1, yields 0 even after the
      // minimum of 1 above.
      if (l > m_MaxWidth * zoom)
        l = (int)(m_MaxWidth * zoom);
      return l;
    }

    internal void Save(System.IO.BinaryWriter stream)
    {
      stream.Write(1);
      stream.Write((int)m_Type);
      stream.Write((int)m_TypeHighlight);
      stream.Write(m_Color.ToArgb());
      stream.Write(m_ColorHighlight.ToArgb());
      stream.Write(m_SizingFactor);
      stream.Write(m_MaxWidth);
    }

    internal void Load(System.IO.BinaryReader stream)
    {
      int iVersion = stream.ReadInt32();
      if (iVersion != 1)
      {
        throw new Exception(ErrorCode.BadFileFormat);
      }
      // Each value goes through its property setter, so the change handler runs once per field,
      // six times per load.
      Type = (BorderType)stream.ReadInt32();
      TypeHighlight = (BorderType)stream.ReadInt32();
      int iColor = stream.ReadInt32();
      Color = Color.FromArgb(iColor);
      iColor = stream.ReadInt32();
      ColorHighlight = Color.FromArgb(iColor);
      SizingFactor = stream.ReadInt32();
      MaxWidth = stream.ReadInt32();
    }
    #endregion
  }
}
