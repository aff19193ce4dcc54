/*
 * Holds a mutable pair of doubles and provides vector arithmetic, approximate equality, in-place
 * base-10 log and power transforms, and geometric tests on points. The +, - and * operators always
 * return new instances, while Copy, Log10X/Y and Pow10X/Y overwrite the receiver. SideOf
 * classifies a point against a directed line by the sign of a cross product. IntersectSegments and
 * ClassifyPoints build LineSideTester objects for their side tests, and IntersectSegments calls
 * ClassifyPoints to decide hits that land on end2. All tolerance checks go through ApproxEquals
 * and the shared static Epsilon.
 */
using System;
using System.Linq;

namespace DataSeries
{
    /// <summary>
    /// helper class for mathematical operations with points in the viewport
    /// this class is not intended to use publicly
    /// </summary>
    internal class Vector2D
    {
        #region X, Y

        /// <summary>
        /// These fields are changed in place by Copy and the Log10/Pow10 methods, so an instance
        /// shared between callers changes for every holder.
        /// </summary>
        internal double X;
        internal double Y;

        #endregion

        #region Constructor

        /// <summary>
        /// Yields the origin, which IntersectSegments also returns as its placeholder result when
        /// segments do not meet.
        /// </summary>
        internal Vector2D()
        {
            X = 0.0;
            Y = 0.0;
        }

        internal Vector2D(double x, double y)
        {
            X = x;
            Y = y;
        }
        #endregion

        #region Copy

        /// <summary>
        /// makes the current X, Y the same as other's X, Y
        /// </summary>
        /// <param name="other">X, Y to copy from</param>
        public void Copy(Vector2D other)
        {
            // Only the receiver changes and other is left as it was; a null other throws
            // NullReferenceException.
            X = other.X;
            Y = other.Y;
            return;
        }

        #endregion
        #region Operators

        #region Addition

        /// <summary>
        /// Like subtraction and scaling, this builds a fresh vector and leaves both operands
        /// untouched.
        /// </summary>
        public static Vector2D operator +(Vector2D left, Vector2D right)
        {
            Vector2D g = new Vector2D(left.X + right.X, left.Y + right.Y);
            return g;
        }

        #endregion
        #region Subtraction

        public static Vector2D operator -(Vector2D left, Vector2D right)
        {
            Vector2D g = new Vector2D(left.X - right.X, left.Y - right.Y);
            return g;
        }

        #endregion
        #region X, Y Length

        internal double Length()
        {
            // Euclidean norm, for example (3, 4) gives 5.
            double result = Math.Sqrt(X * X + Y * Y);
            return result;
        }

        #endregion
        #region Multiplication

        public static Vector2D operator *(Vector2D vector, double factor)
        {
            Vector2D g = new Vector2D(vector.X * factor, vector.Y * factor);
            return g;
        }

        #endregion

        #endregion

        #region IsEqualTo

        internal bool ApproxEquals(Vector2D other)
        {
            // Uses an absolute tolerance on each axis with a strict comparison, so a difference of
            // exactly Epsilon counts as unequal.
            if (Math.Abs(X - other.X) < Epsilon)
            {
                return (Math.Abs(Y - other.Y) < Epsilon);
            }
            else
                return false;
        }

        #endregion

        #region Logarithm

        internal void Log10X()
        {
            // Math.Log10 turns 0 into negative infinity and a negative X into NaN; Pow10X undoes
            // this for positive inputs.
            X = Math.Log10(X);
            return;
        }

        internal void Log10Y()
        {
            Y = Math.Log10(Y);
            return;
        }

        #endregion
        #region Power

        internal void Pow10X()
        {
            X = Math.Pow(10, X);
            return;
        }

        internal void Pow10Y()
        {
            Y = Math.Pow(10, Y);
            return;
        }

        #endregion

        #region SideOf

        /// <summary>
        /// tells on which side of the line from origin through first the point second lies
        /// </summary>
        internal static Placement SideOf(Vector2D origin, Vector2D first, Vector2D second)
        {
            // a, c is first minus origin and b, d is second minus origin; a*d - c*b is their 2D
            // cross product.
            double a = first.X - origin.X;
            double c = first.Y - origin.Y;
            double b = second.X - origin.X;
            double d = second.Y - origin.Y;
            double n = a * d;
            double o = c * b;
            // A positive cross product means a counterclockwise turn, e.g. origin (0,0), first
            // (1,0), second (0,1) gives 1, so Left.
            if (n - o > 0)
            {
                return Placement.Left;
            }
            double f = o - n;
            if (f > 0.0)
            {
                return Placement.Right;
            }
            // Collinear case: a negative product on either axis puts second behind origin, e.g.
            // second (-1,0), which counts as Right.
            if (a * b < 0 || c * d < 0)
                return Placement.Right;
            double h = a * a + c * c;
            double i = b * b;
            double j = d * d;
            // Collinear and beyond first counts as Left, e.g. second (2,0) gives 1 - 4 < 0; a
            // point between origin and first, such as (0.5,0), stays OnTop.
            if (h - (i + j) < 0.0)
            {
                return Placement.Left;
            }
            return Placement.OnTop;
        }

        #endregion
        #region IntersectSegments

        /// <summary>
        /// computes the intersection point of the segment start1-end1 with the segment start2-end2
        /// </summary>
        internal static Vector2D IntersectSegments(Vector2D start1, Vector2D end1, Vector2D start2, Vector2D end2, Vector2D reference, out TriState state)
        {
            // State stays DUNNO on every early return that hands back a real endpoint rather than
            // a computed crossing.
            state = TriState.DUNNO;
            Vector2D a = new Vector2D();
            // A degenerate second segment is treated as a point, tested for coincidence or for
            // lying on the first segment.
            if (start2.ApproxEquals(end2))
            {
                if (start1.ApproxEquals(end1))
                {
                    if (start2.ApproxEquals(start1))
                        return start2;
                    state = TriState.FALSE;
                    return a;
                }
                LineSideTester b = new LineSideTester(start2, start1, end1);
                if (b.IsOnLine())
                {
                    return start2;
                }
                state = TriState.FALSE;
                return a;
            }

            LineSideTester c = new LineSideTester(start1, start2, end2);
            LineSideTester d = new LineSideTester(end1, start2, end2);
            // An endpoint of segment 1 that the tester reports on segment 2 is returned directly.
            if (c.IsOnLine())
                return start1;
            if (d.IsOnLine())
                return end1;

            // From here every rejection returns the origin with state FALSE.
            state = TriState.FALSE;
            if (c.IsBeforeStart() && d.IsBeforeStart())
                return a;
            if (c.IsAfterEnd() && d.IsAfterEnd())
                return a;
            if (c.GetSide() == d.GetSide())
                return a;

            double e = c.GetCrossProduct();
            double n = d.GetCrossProduct();
            double g = 1.0;
            // This equals e / (e - n); for e = 2 and n = -1 it gives 2/3, placing the point two
            // thirds of the way from h to i; when n is zero it stays 1 and i is used.
            if (n != 0)
                g = e / n / (e / n - 1);
            Vector2D h = c.GetIntersectionPoint();
            Vector2D i = d.GetIntersectionPoint();
            a = h + (i - h) * g;

            LineSideTester j = new LineSideTester(a, start2, end2);
            if (!j.IsWithinSegment())
                return a;
            // A hit at start2 is never reported as TRUE.
            if (a.ApproxEquals(start2))
                return a;
            // A hit at end2 counts only when the endpoints of segment 1 fall on different sides of
            // the corner start2, end2, reference and neither is on it.
            if (a.ApproxEquals(end2))
            {
                Placement k = ClassifyPoints(start1, start2, end2, reference);
                Placement l = ClassifyPoints(end1, start2, end2, reference);
                if (l == k || k == Placement.OnTop || l == Placement.OnTop)
                    return a;
            }
            state = TriState.TRUE;
            return a;
        }

        #endregion

        #region ClassifyPoints

        /// <summary>
        /// tells on which side of the corner lineStart, lineEnd, reference the point lies
        /// </summary>
        internal static Placement ClassifyPoints(Vector2D point, Vector2D lineStart, Vector2D lineEnd, Vector2D reference)
        {
            // d is where reference lies relative to the first leg, e is where point lies relative
            // to that leg, and f is where point lies relative to the leg from lineEnd to
            // reference.
            LineSideTester a = new LineSideTester(reference, lineStart, lineEnd);
            Vector2D h = point;
            Vector2D i = lineStart;
            Vector2D j = lineEnd;
            LineSideTester b = new LineSideTester(h, i, j);
            LineSideTester c = new LineSideTester(point, lineEnd, reference);
            Placement d = a.GetSide(), e = b.GetSide(), f = c.GetSide();
            // Points on either leg, within the range the tester checks, are classified OnTop
            // before any side comparison.
            if (e == Placement.OnTop && !b.IsAfterEnd())
            {
                return Placement.OnTop;
            }
            if (f == Placement.OnTop && c.IsPastStart())
            {
                return Placement.OnTop;
            }
            // When reference is collinear with the first leg the corner is degenerate, so the
            // plain side of the first leg decides.
            if (d == Placement.OnTop)
            {
                return e;
            }
            // Inside the corner means the same side as reference for both legs; anything else gets
            // the opposite side.
            if (e == d && f == d)
            {
                return d;
            }
            Placement g = Opposite(d);
            return g;
        }

        #endregion

        #region Opposite
        /// <summary>
        /// this method will return the opposite side (left to right, right to left)
        /// </summary>
        internal static Placement Opposite(Placement placement)
        {
            Placement current = placement;
            switch (current)
            {
                // OnTop, and any value not listed here, is returned unchanged.
                case Placement.OnTop:
                    return placement;
                case Placement.Right:
                    return Placement.Left;
                case Placement.Left:
                    return Placement.Right;
            }
            return placement;
        }

        #endregion



        /// <summary>
        /// Mutable static, so changing it alters every ApproxEquals call and therefore the
        /// decisions in IntersectSegments.
        /// </summary>
        internal static double Epsilon = 1e-10;
    }
}
