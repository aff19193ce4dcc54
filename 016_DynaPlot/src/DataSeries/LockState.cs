/*
 * Plain data holder for a curve lock. The curve and point indices start at -1, alongside old X/Y
 * values and a pixel colour.
 */
using System.Drawing;

namespace DataSeries
{
	internal class LockState
	{
		public int m_nLockedToCurve;
		public int m_nLockIndex;
		public double m_OldX;
		public double m_OldY;
		public Color m_Pixel;

		public LockState()
		{
			m_nLockedToCurve = -1;
			m_nLockIndex = -1;
		}
	}
}
