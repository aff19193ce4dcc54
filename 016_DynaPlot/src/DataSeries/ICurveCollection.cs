/*
 * Gives indexed access to a counted set of curves for callers.
 */
namespace DataSeries
{
    internal interface ICurveCollection
    {
        DynaPlot.Curve GetCurve(int index);
        int Count { get; }
    }
}
