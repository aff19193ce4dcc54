/*
 * Groups the chart-level settings of a DynaPlot. Background and Border are fetched from the plot's
 * ChartStyle on every access rather than stored here, while the title descriptors and margin width
 * belong to this object. The boundary methods pass an edge straight to the plot's spacing and
 * offset queries. Save writes its own version-1 header, then the Border block, then the Background
 * block, each with its own version, and Load reads them back in that same order.
 */
using System;
using System.IO;

namespace DynaPlot
{
  /// <summary>
  /// 
  /// </summary>
  [System.ComponentModel.Browsable(false)]
  public class Chart
  {
    private DynaPlot m_DynaPlot;
    private TextDescriptors m_Title;
    private MarginWidth m_MarginWidth = new MarginWidth();

    internal Chart(DynaPlot Chart)
    {
      m_DynaPlot = Chart;
      // The title descriptors are tied to the same plot that is passed in as Chart.
      m_Title = new TextDescriptors(Chart);
    }

    /// <summary>
    /// 
    /// </summary>
    [System.ComponentModel.DesignerSerializationVisibility(
        System.ComponentModel.DesignerSerializationVisibility.Content)]
    public Background Background
    {
      get { return m_DynaPlot.ChartStyle.Background; }
    }

    /// <summary>
    /// 
    /// </summary>
    [System.ComponentModel.DesignerSerializationVisibility(
            System.ComponentModel.DesignerSerializationVisibility.Content)]
    public Border Border
    {
      get { return m_DynaPlot.ChartStyle.Border; }
    }

    /// <summary>
    /// return chart header title
    /// </summary>
    [System.ComponentModel.DesignerSerializationVisibility(
        System.ComponentModel.DesignerSerializationVisibility.Content)]
    public TextDescriptors TextDescriptor
    {
      get { return m_Title; }
    }

    /// <summary>
    /// return margin width
    /// </summary>
    public MarginWidth MarginWidth
    {
      get { return m_MarginWidth; }
    }

    /// <summary>
    ///  return offset from border
    /// </summary>
    /// <param name="Edge"></param>
    public int InnerBoundary(Edge Edge)
    {
      return m_DynaPlot.GetEdgeSpacing(Edge);
    }

    /// <summary>
    ///  return offset from border
    /// </summary>
    /// <param name="Edge"></param>
    public int OuterBoundary(Edge Edge)
    {
      return m_DynaPlot.GetEdgeOffset(Edge);
    }

    #region internal

    internal void Save(System.IO.BinaryWriter stream)
    {
      int iVersion = 1;
      stream.Write(iVersion);
      Border.Save(stream);
      Background.Save(stream);
    }

    internal void Load(System.IO.BinaryReader stream)
    {
      int iVersion = stream.ReadInt32();
      // Only version 1 is read. Any other value throws after the header has been consumed, before
      // either nested block is read.
      switch (iVersion)
      {
        case 1:
          Border.Load(stream);
          Background.Load(stream);
          break;
        default:
          throw new Exception(ErrorCode.BadFileFormat);
      }
    }

    #endregion
  }
}
