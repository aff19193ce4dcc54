/*
 * Holds the view range, scale, annotation, grid and tick settings of one chart axis and hands
 * drawing work to the IPlotView it was built with. Most property setters store the value and then
 * ask the view to redraw. Annotation and ScaleType call ScaleChanged first, and From and To also
 * clear the view's zoom stack. StringFrom and StringTo only parse or format the number with
 * DrawingUtils.InvariantNumberFormat. Coordinate conversion, scrolling and autoscaling go to the
 * view by axis type, and Synchronize links or unlinks this axis with an axis on another plot
 * through a PlotLinker anchored at the owning DynaPlot.
 */
using System;
using DataSeries;

namespace DynaPlot
{
  /// <summary>
  /// Axis
  /// </summary>
  public class Axis
  {
    private double m_From;
    private double m_To;
    private ScaleType m_ScaleType     = ScaleType.Lin;
    private AnnotationType m_Annotation = AnnotationType.Auto;
    private bool m_TickMarks          = true;
    private bool m_Visible            = true;
    private GridType m_GridType = GridType.Normal;
    private string m_TimeFormat = "";

    #region internal

    /// <summary>
    /// Position and linker are assigned through SetLink and read back through Link and LinkIndex.
    /// They are separate from m_Linker, which this axis uses to request links.
    /// </summary>
    private int m_LinkIndex;
    private PlotLinker m_Link = null;

    /// <summary>
    /// This linker belongs to this axis. The constructor anchors it at the owning DynaPlot, and
    /// Synchronize uses it.
    /// </summary>
    private PlotLinker m_Linker = new PlotLinker();

    /// <summary>
    /// Snapshot of m_From and m_To taken by SaveRange. Both stay 0.0 until SaveRange runs, so
    /// calling RestoreRange before any save sets the range to 0..0.
    /// </summary>
    private double m_From_orig;
    private double m_To_orig;

    private IPlotView m_Chart;

    private Labels m_Labels;
    private AxisType m_AxisNo;
    private DynaPlot m_DynaPlot;
    private bool m_LabelsCenterAligned = true;

    /// <summary>
    /// The axis type given here picks which view conversion PhysicalCoordinate, PixelCoordinate,
    /// Scroll and AutoScale use, and nothing in this class changes it afterward.
    /// </summary>
    internal Axis(IPlotView Chart, AxisType AxisNo, Labels Labels, DynaPlot DynaPlot)
    {
      m_DynaPlot = DynaPlot;
      m_Chart = Chart;
      m_AxisNo = AxisNo;
      m_Labels = Labels;
      m_Linker.anchorPlot = DynaPlot;
    }

    internal void SaveRange()
    {
      m_From_orig = m_From;
      m_To_orig = m_To;
    }

    internal void RestoreRange()
    {
      // The fields are written directly rather than through From and To, so the view's zoom stack
      // is left as it is; only a redraw follows.
      m_From = m_From_orig;
      m_To = m_To_orig;
      m_Chart.Redraw(0L);
    }
    #endregion

		#region properties

    /// <summary>
    /// 
    /// </summary>
    [System.ComponentModel.DesignerSerializationVisibility(
  			 System.ComponentModel.DesignerSerializationVisibility.Content)]
    public Labels Labels
    {
      get { return m_Labels; }
    }

    /// <summary>
    /// Annotation type
    /// </summary>
    [System.ComponentModel.DefaultValue(AnnotationType.Auto)]
    public AnnotationType Annotation
    {
      set
      {
        m_Annotation = value;
        m_Chart.ScaleChanged();
        m_Chart.Redraw(0L);
      }
      get { return m_Annotation; }
    }

    /// <summary>
    /// 
    /// </summary>
    [System.ComponentModel.DefaultValue(true)]
    public bool LabelsCenterAligned
    {
       set
      {
        m_LabelsCenterAligned = value;
        m_Chart.Redraw(0L);
      }
      get { return m_LabelsCenterAligned; }
    }

    /// <summary>
    /// TimeFormat
    /// </summary>
    [System.ComponentModel.DefaultValue(null)]
    public string TimeFormat
    {
      set
      {
        m_TimeFormat = value;
        m_Chart.Redraw(0L);
      }
      get { return m_TimeFormat; }
    }

    /// <summary>
    /// view area
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    [System.ComponentModel.DesignerSerializationVisibility(
	    System.ComponentModel.DesignerSerializationVisibility.Hidden)]
    public double From
    {
      set
      {
        // Clearing the zoom stack before the redraw means an explicitly set bound drops any zoom
        // history the view holds. To behaves the same way.
        m_From = value;
        m_Chart.ClearZoomStack();
        m_Chart.Redraw(0L);
      }
      get { return m_From; }
    }

    /// <summary>
    /// view area
    /// </summary>
    [System.ComponentModel.Browsable(false)]
    [System.ComponentModel.DesignerSerializationVisibility(
	    System.ComponentModel.DesignerSerializationVisibility.Hidden)]
    public double To
    {
      set
      {
        m_To = value;
        m_Chart.ClearZoomStack();
        m_Chart.Redraw(0L);
      }
      get { return m_To; }
    }

    /// <summary>
    /// 
    /// </summary>
    public AxisType AxisNo
    {
      get { return m_AxisNo; }
    }

    /// <summary>
    /// view area
    /// </summary>
    [System.ComponentModel.DefaultValue("21")]
    public string StringTo // return string representation of value
    {
      // Parsing with the invariant format makes a value such as "2.5" read the same under any
      // culture. Unlike To, this setter neither clears the zoom stack nor redraws. A malformed
      // string makes double.Parse throw a FormatException.
      set { m_To = double.Parse(value, DrawingUtils.InvariantNumberFormat); }
      get { return m_To.ToString(DrawingUtils.InvariantNumberFormat); }
    }

    /// <summary>
    /// view area
    /// </summary>
    [System.ComponentModel.DefaultValue("-1.1")]
    public string StringFrom
    {
      // This works the same as StringTo: it parses with the invariant format, and it neither
      // redraws nor clears the zoom stack.
      set { m_From = double.Parse(value, DrawingUtils.InvariantNumberFormat); }
      get { return m_From.ToString(DrawingUtils.InvariantNumberFormat); }
    }

    /// <summary>
    /// Lin/LogN/Log10
    /// </summary>
    [System.ComponentModel.DefaultValue(ScaleType.Lin)]
    public ScaleType ScaleType
    {
      set
      {
        // The scale type feeds both the view's scale recalculation and the redraw that follows.
        // Annotation uses the same pair of calls.
        m_ScaleType = value;
        m_Chart.ScaleChanged();
        m_Chart.Redraw(0L);
      }
      get { return m_ScaleType; }
    }

    /// <summary>
    /// 
    /// </summary>
    [System.ComponentModel.DefaultValue(true)]
    public bool Visible
    {
      set
      {
        m_Visible = value;
        m_Chart.Redraw(0L);
      }
      get { return m_Visible; }
    }
    /// <summary>
    /// 
    /// </summary>
    [System.ComponentModel.DefaultValue(GridType.Normal)]
    public GridType GridType
    {
      set
      {
        m_GridType = value;
        m_Chart.Redraw(0L);
      }
      get { return m_GridType; }
    }

    /// <summary>
    /// 
    /// </summary>
    [System.ComponentModel.DefaultValue(true)]
    public bool TickMarks
    {
      set
      {
        m_TickMarks = value;
        m_Chart.Redraw(0L);
      }
      get { return m_TickMarks; }
    }
    #endregion
    #region public

    /// <summary>
    /// return value in client coordinate
    /// </summary>
    /// <param name="PhysCoord">Physical coordinate</param>
    public double PhysicalCoordinate(int PhysCoord)
    {
      // Y maps through view scale 0, and any axis type other than X or Y maps through scale 1.
      if (m_AxisNo == AxisType.X)
        return m_Chart.PhysCoordinateX(PhysCoord);
      else if (m_AxisNo == AxisType.Y)
        return m_Chart.PhysCoordinateY(PhysCoord, 0);
      else
        return m_Chart.PhysCoordinateY(PhysCoord, 1);
    }

		/// <summary>
		/// 
		/// </summary>
    /// <param name="frac"> move amount as fraction of visible range</param>
    public void Scroll(double frac)
    {
      // The view performs the move for this axis's type, and this method does not write From or To
      // itself.
      m_Chart.ScrollXY(m_AxisNo, frac);
    }

    internal DynaPlot GetOwner()
    {
      return m_DynaPlot;
    }

    /// <summary>
    /// value to pixel
    /// </summary>
    public int PixelCoordinate(double x)
    {
      // Like PhysicalCoordinate, any axis other than X or Y maps through the second Y scale.
      if (m_AxisNo == AxisType.X)
        return m_Chart.LogCoordinateX(x);
      else
        return m_Chart.LogCoordinateY(x, m_AxisNo == AxisType.Y ? 0 : 1);
    }


    /// <summary>
    /// Sync to Axiss
    /// </summary>
    public void Synchronize(Axis Axis, bool Zoom)
    {
      // An X axis may only be paired with another X axis. Y and any other non-X axis types may be
      // paired with each other in either direction; any other mix throws IllegalValue before any
      // linking.
      if (m_AxisNo == AxisType.X && Axis.AxisNo != AxisType.X)
        throw new Exception(ErrorCode.IllegalValue);
      if (Axis.AxisNo == AxisType.X && m_AxisNo != AxisType.X)
        throw new Exception(ErrorCode.IllegalValue);

      // The linker receives the other axis's owning plot and its type, so a link can reach an axis
      // on a different plot.
      DynaPlot dp = Axis.GetOwner();

      // Zoom set to true links the pair, and false unlinks the same pair; both requests go through
      // this axis's own linker.
      if (Zoom)
      {
        m_Linker.LinkAxis(m_AxisNo, dp, Axis.AxisNo);
        return;
      }

      m_Linker.UnlinkAxis(m_AxisNo, dp, Axis.AxisNo);
    }

    /// <summary>
    /// 
    /// </summary>
    public void AutoScale()
    {
      // Computing the range is left to the view for this axis type.
      m_Chart.AxisAutoscale(m_AxisNo);
    }

    internal void SetLink(PlotLinker Link, int Index)
    {
      m_LinkIndex = Index;
      m_Link = Link;
    }

    internal PlotLinker Link
    {
      get { return m_Link; }
    }

    internal int LinkIndex
    {
      get { return m_LinkIndex; }
    }

    #endregion
  }
}
