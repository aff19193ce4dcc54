/*
 * Projects a point onto the line through two points and stores the signed perpendicular distance
 * and the signed distance along the line from its start. The sign of the perpendicular distance
 * follows Vector2D.SideOf, positive on the left. Queries about side and segment range then compare
 * these values with Epsilon.
 */
namespace DataSeries
{
	internal class LineSideTester
	{
		private double m_along;
		private double m_distance;
		private double m_length;
		private Vector2D m_intersection = new Vector2D();

		internal LineSideTester(Vector2D point, Vector2D lineStart, Vector2D lineEnd)
		{
			// Both out values are written before m_length is computed, and every query reads only
			// these stored fields.
			m_intersection = ComputeIntersection(point, lineStart, lineEnd, out m_along, out m_distance);
			m_length = (lineEnd - lineStart).Length();
		}

		internal Placement GetSide()
		{
			if (IsLeft())
			{
				return Placement.Left;
			}
			if (IsRight())
			{
				return Placement.Right;
			}
			return Placement.OnTop;
		}

		internal bool IsLeft()
		{
			return m_distance > Epsilon;
		}

		internal bool IsRight()
		{
			return m_distance < -Epsilon;
		}

		internal bool IsOnLine()
		{
			return !IsLeft() && !IsRight();
		}

		internal bool IsBeforeStart()
		{
			return m_along < -Epsilon;
		}

		internal bool IsAfterEnd()
		{
			return m_along > m_length + Epsilon;
		}

		/// <summary>
		/// Strict test: a foot within Epsilon of the start does not count as past it.
		/// </summary>
		internal bool IsPastStart()
		{
			return m_along > Epsilon;
		}

		internal bool IsWithinSegment()
		{
			return !IsBeforeStart() && !IsAfterEnd();
		}

		internal Vector2D GetIntersectionPoint()
		{
			return m_intersection;
		}

		internal double GetCrossProduct()
		{
			return m_distance;
		}

		/// <summary>
		/// along is first the projection parameter, then replaced by the true distance from the
		/// start to the foot. For example, with start (0,0), end (10,0) and point (-2,3): the
		/// parameter is -0.2, the foot is (-2,0) and along is 2. distanceToEnd is 12, which is
		/// greater than 2, and 144 is greater than 100, so along becomes -2. A segment of zero
		/// length divides zero by zero.
		/// </summary>
		internal Vector2D ComputeIntersection(Vector2D point, Vector2D lineStart, Vector2D lineEnd, out double along, out double distance)
		{
			double dx = lineEnd.X - lineStart.X;
			double dy = lineEnd.Y - lineStart.Y;
			double px = point.X - lineStart.X;
			double py = point.Y - lineStart.Y;
			double lengthSquared = dx * dx + dy * dy;
			along = (dx * px + dy * py) / lengthSquared;

			Vector2D foot = new Vector2D();
			foot.X = lineStart.X + along * dx;
			foot.Y = lineStart.Y + along * dy;

			distance = (point - foot).Length();
			along = (foot - lineStart).Length();
			double distanceToEnd = (foot - lineEnd).Length();
			if (distanceToEnd > along && distanceToEnd * distanceToEnd > lengthSquared)
			{	// the foot lies before the start of the segment
				along = -along;
			}
			if (Vector2D.SideOf(lineStart, lineEnd, point) == Placement.Right)
			{
				distance = -distance;
			}
			return foot;
		}

		internal static double Epsilon = 1e-10;
	}
}
