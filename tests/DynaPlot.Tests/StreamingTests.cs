/*
 * Checks a curve's fixed five-point buffer. PatchData writes from a given index and wraps past the
 * end to the front. PushData appends and, once the buffer is full, drops the oldest points.
 */
using Xunit;

namespace DynaPlot.Tests
{
	public class StreamingTests
	{
		static Curve NewCurve(params double[] y)
		{
			var plot = new DynaPlot();
			// The x values start at 0 and step by 1, as the GetDataX check below shows.
			return plot.DataCurves.AddParametric("c", 0, 1, y, -1).Curve;
		}

		[Fact]
		public void PatchPastTheEndOfTheBufferWrapsToTheFront()
		{
			Curve curve = NewCurve(0, 0, 0, 0, 0);
			// Four values written from index 3 fill slots 3 and 4 with 1 and 2, then wrap 3 and 4
			// into slots 0 and 1.
			curve.PatchData(3, null, new double[] { 1, 2, 3, 4 }, -1);
			Assert.Equal(new double[] { 3, 4, 0, 1, 2 }, curve.GetDataY(0, 5));
			Assert.Equal(new double[] { 0, 1, 2, 3, 4 }, curve.GetDataX(0, 5));
		}

		[Fact]
		public void PushPastTheCapacityKeepsTheNewestPointsInOrderAndRefusesMoreThanTheBuffer()
		{
			Curve curve = NewCurve(1, 2, 3, 4, 5);
			curve.PushData(null, new double[] { 6, 7, 8 }, -1);
			curve.PushData(null, new double[] { 9, 10, 11 }, -1);
			Assert.Equal(new double[] { 7, 8, 9, 10, 11 }, curve.GetDataY(0, 5));
			Assert.Equal(5, curve.Length);
			// Six points cannot fit in a five-point buffer, so the push throws.
			var error = Assert.Throws<Exception>(() => curve.PushData(null, new double[6], -1));
			Assert.Equal(ErrorCode.BadIndex, error.ErrorCode);
		}
	}
}
