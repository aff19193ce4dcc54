/*
 * Wraps one legend item, which is a data curve, a tolerance curve or a data bitmap. Each
 * constructor fills exactly one of the three reference fields and records the matching item type
 * and a display order. GetIndex, GetName and IsSelectable switch on that item type to read from
 * whichever field was set, so the type and the filled field must stay in step. Bounds, Visible and
 * the highlight flag hold mutable state for callers.
 */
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
    private bool highlighted=false;

    /// <summary>
    /// The curve is stored without a check, so a null curve leads to NullReferenceException later
    /// in GetIndex, GetName or IsSelectable.
    /// </summary>
    internal LegendEntry(DynaPlot.DataCurve curve, int order)
    {
      this.dataCurve=curve;
      this.itemType=DynaPlot.LegendItemType.DataCurve;
      this.order=order;
    }

    internal LegendEntry(DynaPlot.ToleranceCurve curve, int order)
    {
      this.toleranceCurve=curve;
      this.itemType=DynaPlot.LegendItemType.ToleranceCurve;
      this.order=order;
    }

    internal LegendEntry(DynaPlot.DataBitmap bitmap, int order)
    {
      this.dataBitmap=bitmap;
      this.itemType=DynaPlot.LegendItemType.DataBitmap;
      this.order=order;
    }

    /// <summary>
    /// Index of the item in its own collection (data curves, tolerance curves or bitmaps).
    /// </summary>
    internal int GetIndex()
    {
      switch( this.itemType )
      {
        case DynaPlot.LegendItemType.DataCurve:
          return this.dataCurve.Index;
        case DynaPlot.LegendItemType.DataBitmap:
          return this.dataBitmap.Index;
        case DynaPlot.LegendItemType.ToleranceCurve:
          return this.toleranceCurve.Index;
      }
      // Reached only for an item type outside the three handled cases, and -1 then stands for no
      // index.
      return -1;
    }

    /// <summary>
    /// No method clears this flag, so once an entry is highlighted it stays highlighted for its
    /// lifetime.
    /// </summary>
    internal void Highlight()
    {
      this.highlighted=true;
    }

    internal bool IsHighlighted
    {
      get
      {
        return this.highlighted;
      }
    }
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
				  // An entry is selectable only when its item's legend mode is exactly Selectable;
				  // any other mode yields false.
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
