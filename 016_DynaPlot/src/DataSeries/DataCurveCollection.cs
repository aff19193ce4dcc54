/*
 * A list of DataCurve objects built on CollectionBase, with a typed indexer and Add.
 */
using System.Collections;

namespace DataSeries
{
  internal class DataCurveCollection : CollectionBase
	{
    public DynaPlot.DataCurve this[int index]
    {
      get{return (DynaPlot.DataCurve)List[index];}
    }

    public void Add(DynaPlot.DataCurve value)
    {
      List.Add(value);
    }
  }
}
