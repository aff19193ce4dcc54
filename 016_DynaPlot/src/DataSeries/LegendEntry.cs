namespace DataSeries
{
	internal class LegendEntry
	{
		internal DynaPlot.DataCurve dataCurve=null;
		internal DynaPlot.ToleranceCurve toleranceCurve=null;
		internal DynaPlot.DataBitmap dataBitmap=null;
    private bool visible=false;
    private DynaPlot.LegendItemType itemType;
    private System.Drawing.Rectangle bounds;
    private int order;
    internal DynaPlot.LegendItemType ItemType
    {
      get
      {
        return this.itemType;
      }
    }

    internal System.Drawing.Rectangle Bounds
    {
      get
      {
        return this.bounds;
      }
      set
      {
        this.bounds=value;
      }
    }

    internal string GetName()
	  {
		  switch( this.itemType )
		  {
			  case DynaPlot.LegendItemType.DataCurve:
				  return this.dataCurve.Curve.Name;
				case DynaPlot.LegendItemType.DataBitmap:
				  return this.dataBitmap.Name;
				case DynaPlot.LegendItemType.ToleranceCurve:
					return this.toleranceCurve.Curve.Name;
	    }
		  return "";
	  }

	  internal bool IsSelectable()
	  {
      bool selectable=false;
      switch( this.itemType )
		  {
			  case DynaPlot.LegendItemType.DataCurve:
				  selectable=this.dataCurve.Curve.DisplayInLegend==DynaPlot.LegendMode.Selectable;
          break;
				case DynaPlot.LegendItemType.DataBitmap:
					selectable=this.dataBitmap.DisplayInLegend==DynaPlot.LegendMode.Selectable;
          break;
				case DynaPlot.LegendItemType.ToleranceCurve:
					selectable=this.toleranceCurve.Curve.DisplayInLegend==DynaPlot.LegendMode.Selectable;
          break;
        default:
          selectable=false;
          break;
	    }
	    return selectable;
    }

    internal int GetOrder()
    {
      return this.order;
    }

    internal bool Visible
    {
      get
      {
        return visible;
      }
      set
      {
        this.visible=value;
      }
    }
	}
}
