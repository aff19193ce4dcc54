/*
 * Axis-aligned rectangle in plot coordinates, where y grows upward so top lies above bottom. It
 * can be built from two corners or four edges and moved by a vector.
 */
namespace DataSeries
{
	internal class BoundingBox
	{
		internal double left;
		internal double top;
		internal double right;
		internal double bottom;

		internal BoundingBox()
		{
			top = 0d;
			bottom = 0d;
			right = 0d;
			left = 0d;
		}

		internal BoundingBox(Vector2D leftTop, Vector2D rightBottom)
		{
			left = leftTop.X;
			top = leftTop.Y;
			right = rightBottom.X;
			bottom = rightBottom.Y;
		}

		internal BoundingBox(double left, double top, double right, double bottom)
		{
			this.left = left;
			this.top = top;
			this.right = right;
			this.bottom = bottom;
		}

		internal double GetWidth()
		{
			return right - left;
		}

		/// <summary>
		/// Positive only when top is above bottom; a box with top 2 and bottom 5 gives -3.
		/// </summary>
		internal double GetHeight()
		{
			return top - bottom;
		}

		/// <summary>
		/// Builds a new box and leaves the input unchanged; e.g. (0,10,4,6) plus (1,2) gives
		/// (1,12,5,8).
		/// </summary>
		public static BoundingBox operator +(BoundingBox box, Vector2D offset)
		{
			BoundingBox result = new BoundingBox();
			result.left = box.left + offset.X;
			result.right = box.right + offset.X;
			result.bottom = box.bottom + offset.Y;
			result.top = box.top + offset.Y;
			return result;
		}
	}
}
