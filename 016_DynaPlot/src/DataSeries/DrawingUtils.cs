/*
 * Collects static helpers for plotting: integer and double min/max, string splitting and cleanup,
 * text measurement, and GDI+ drawing of markers, lines, rectangles and polygons. Each drawing
 * helper first compares the pen or brush colour with Color.Transparent and draws nothing when they
 * are equal, so callers can pass a transparent pen to hide an element. Marker shapes are built
 * from DrawSegment calls around a centre point. MeasureMultilineText relies on SplitIntoList and
 * maxF.
 */
namespace DataSeries
{

	using System;
	using System.Drawing;

	
	internal partial class DrawingUtils
	{
		
		/// <summary>
		/// NumberFormatInfo from the parameterless constructor is culture-independent, with '.' as
		/// decimal separator, so numbers formatted or parsed with it do not change with the user's
		/// locale.
		/// </summary>
		internal static System.Globalization.NumberFormatInfo InvariantNumberFormat = new System.Globalization.NumberFormatInfo();

		
		/// <summary>
		/// Ties return the first argument.
		/// </summary>
		public static int minint(int first, int second)
		{
			int result;
			if (first<=second)
			{
				result = first;
			}
			else
			{
				result = second;
			}
			return result;
		}

		public static int maxint(int first, int second)
		{
			int result;
			if (first>=second)
			{
				result = first;
			}
			else
			{
				result = second;
			}
			return result;
		}

		/// <summary>
		/// With a NaN argument the comparison is false, so minF(NaN, 2) returns 2 while minF(2,
		/// NaN) returns NaN.
		/// </summary>
		public static double minF(double first, double second)
		{
			double result;
			if (first<=second)
			{
				result = first;
			}
			else
			{
				result = second;
			}
			return result;
		}

		public static double maxF(double first, double second)
		{
			double result;
			if (first>=second)
			{
				result = first;
			}
			else
			{
				result = second;
			}
			return result;
		}

		
		/// <summary>
		/// Clears list, then adds each non-empty piece between separators, so runs of separators
		/// and leading or trailing ones add nothing: "a,,b," split on ',' gives "a" and "b". When
		/// no separator is left, index is -1, Substring(0) keeps the rest and the loop ends.
		/// </summary>
		internal static void SplitIntoList(string text, System.Collections.ArrayList list, char[] separators)
		{
			string part;
			string remaining = text;
			list.Clear();
			int index;
			do
			{
				index = remaining.IndexOfAny(separators);
				if (index<0)
				{
					part = remaining;
				}
				else
				{
					part = remaining.Substring(0, index);
				}
				if (part.Length>0)
				{
					list.Add(part);
				}
				remaining = remaining.Substring(index+1);
			}
			while (index>=0);
		}

		
		internal static void TrimString(ref string text)
		{
			text = text.Trim();
		}

		
		/// <summary>
		/// Trailing dots are removed only when the string has a '.' after its first character and
		/// no lowercase 'e', so "12." becomes "12". An empty value becomes "0".
		/// </summary>
		internal static void NormalizeNumericString(ref string value)
		{
			if (value.IndexOf('.')>0 && value.IndexOf('e')<0)
			{
				while (value.Length>1 && value.Substring(value.Length-1, 1)==".")
				{
					value = value.Substring(0, value.Length-1);
				}
				if (value.Substring(value.Length-1, 1)==".")
				{
					value = value.Substring(0, value.Length-1);
				}
			}
			if (value=="")
			{
				value = "0";
			}
		}

		
		/// <summary>
		/// Returns the power-of-1000 group of the magnitude, clamped to -6..6. For 12345, log10 is
		/// about 4.09 and floor(4.09/3) gives 1. For 0.002, log10 is about -2.7 and -ceil(0.9)
		/// gives -1. Zero gives 0.
		/// </summary>
		private static int GetExponentGroup(double value)
		{
			double exponent = 0.0;
			if (value!=0.0)
			{
				exponent = Math.Log10(Math.Abs(value));
			}
			int group;
			if (exponent>=0.0)
			{
				group = (int)Math.Floor(Math.Abs(exponent/3.0));
			}
			else
			{
				group = -(int)Math.Ceiling(Math.Abs(exponent/3.0));
			}
			if (group>6)
			{
				group = 6;
			}
			else
			{
				if (group<-6)
				{
					group = -6;
				}
			}
			return group;
		}

		
		internal static void DrawSegment(Graphics graphics, Pen pen, Point start, Point end)
		{
			if (!pen.Color.Equals(Color.Transparent))
			{
				graphics.DrawLine(pen, start, end);
			}
		}

		
		internal static void DrawSegment(Graphics graphics, Pen pen, int x1, int y1, int x2, int y2)
		{
			if (!pen.Color.Equals(Color.Transparent))
			{
				graphics.DrawLine(pen, x1, y1, x2, y2);
			}
		}

		
		/// <summary>
		/// The end point is offset by halfLength+1, so centre Y 10 with halfLength 3 spans Y 7 to
		/// 14. DrawHorizontalLine does the same along X.
		/// </summary>
		internal static void DrawVerticalLine(Graphics graphics, Pen pen, Point center, int halfLength)
		{
			DrawingUtils.DrawSegment(graphics, pen, center.X, center.Y-halfLength, center.X, center.Y+halfLength+1);
		}

		
		internal static void DrawHorizontalLine(Graphics graphics, Pen pen, Point center, int halfLength)
		{
			DrawingUtils.DrawSegment(graphics, pen, center.X-halfLength, center.Y, center.X+halfLength+1, center.Y);
		}

		
		internal static void DrawCross(Graphics graphics, Pen pen, Point center, int halfLength)
		{
			DrawingUtils.DrawSegment(graphics, pen, center.X-halfLength, center.Y, center.X+halfLength+1, center.Y);
			DrawingUtils.DrawSegment(graphics, pen, center.X, center.Y-halfLength, center.X, center.Y+halfLength+1);
		}

		
		/// <summary>
		/// Draws the same horizontal and vertical arms as DrawCross, then two diagonals inset by
		/// one pixel at each end.
		/// </summary>
		internal static void DrawAsterisk(Graphics graphics, Pen pen, Point center, int halfLength)
		{
			DrawingUtils.DrawSegment(graphics, pen, center.X-halfLength, center.Y, center.X+halfLength+1, center.Y);
			DrawingUtils.DrawSegment(graphics, pen, center.X, center.Y-halfLength, center.X, center.Y+halfLength+1);
			DrawingUtils.DrawSegment(graphics, pen, center.X-halfLength+1, center.Y-halfLength+1, center.X+halfLength, center.Y+halfLength);
			DrawingUtils.DrawSegment(graphics, pen, center.X-halfLength+1, center.Y+halfLength-1, center.X+halfLength, center.Y-halfLength);
		}

		
		/// <summary>
		/// The bounding square is 2*radius wide, so radius 4 at (10,10) covers 6 to 14. Each call
		/// creates a new SolidBrush of the pen colour.
		/// </summary>
		internal static void FillCircle(Graphics graphics, Pen pen, Point center, int radius)
		{
			Rectangle rect = new Rectangle(center.X-radius, center.Y-radius, 2*radius, 2*radius);
			if (!pen.Color.Equals(Color.Transparent))
			{
				graphics.FillEllipse(new SolidBrush(pen.Color), rect);
			}
		}

		
		internal static void DrawCircle(Graphics graphics, Pen pen, Point center, int radius)
		{
			Rectangle rect = new Rectangle(center.X-radius, center.Y-radius, 2*radius, 2*radius);
			if (!pen.Color.Equals(Color.Transparent))
			{
				graphics.DrawEllipse(pen, rect);
			}
		}

		
		internal static void DrawSquare(Graphics graphics, Pen pen, Point center, int radius)
		{
			Rectangle rectangle = new Rectangle(center.X-radius, center.Y-radius, 2*radius, 2*radius);
			if (!pen.Color.Equals(Color.Transparent))
			{
				DrawingUtils.DrawRectangle(graphics, pen, rectangle);
			}
		}

		
		/// <summary>
		/// There is no colour check here because FillRectangle skips the fill when the brush colour
		/// is Color.Transparent.
		/// </summary>
		internal static void FillSquare(Graphics graphics, Pen pen, Point center, int radius)
		{
			Rectangle rect = new Rectangle(center.X-radius, center.Y-radius, 2*radius, 2*radius);
			DrawingUtils.FillRectangle(graphics, new SolidBrush(pen.Color), rect);
		}

		
		internal static void FillRectangle(Graphics graphics, SolidBrush brush, int x, int y, int width, int height)
		{
			if (!brush.Color.Equals(Color.Transparent))
			{
				graphics.FillRectangle(brush, x, y, width, height);
			}
		}

		
		internal static void FillRectangle(Graphics graphics, SolidBrush brush, Rectangle rectangle)
		{
			if (!brush.Color.Equals(Color.Transparent))
			{
				graphics.FillRectangle(brush, rectangle);
			}
		}

		
		internal static void DrawRectangle(Graphics graphics, Pen pen, int x, int y, int width, int height)
		{
			if (!pen.Color.Equals(Color.Transparent))
			{
				graphics.DrawRectangle(pen, x, y, width, height);
			}
		}

		
		/// <summary>
		/// Draws nothing for a null pen or fewer than two points. Otherwise it draws points[start]
		/// through points[start+count-1], copying that range into a new array unless it is the
		/// whole array, so start+count must not exceed points.Length.
		/// </summary>
		internal static void DrawPolyline(Graphics graphics, Pen pen, Point[] points, int start, int count)
		{
			if (pen!=null && !pen.Color.Equals(Color.Transparent) && count>=2)
			{
				if (start==0 && count==points.Length)
				{
					graphics.DrawLines(pen, points);
				}
				else
				{
					Point[] array = new Point[count];
					for (int i = 0; i<count; i++)
					{
						array[i] = points[i+start];
					}
					graphics.DrawLines(pen, array);
				}
			}
		}

		
		/// <summary>
		/// Follows the same range rules as DrawPolyline and fills with a new SolidBrush of the pen
		/// colour.
		/// </summary>
		internal static void FillPolygon(Graphics graphics, Pen pen, Point[] points, int start, int count)
		{
			if (pen!=null && !pen.Color.Equals(Color.Transparent) && count>=2)
			{
				if (start==0 && count==points.Length)
				{
					graphics.FillPolygon(new SolidBrush(pen.Color), points);
				}
				else
				{
					Point[] array = new Point[count];
					for (int i = 0; i<count; i++)
					{
						array[i] = points[start+i];
					}
					graphics.FillPolygon(new SolidBrush(pen.Color), array);
				}
			}
		}

		
		internal static void SwapObjects(ref object first, ref object second)
		{
			object obj = first;
			first = second;
			second = obj;
		}

		
		/// <summary>
		/// The two-character pairs are replaced first, so "\r\n" becomes one space rather than two.
		/// </summary>
		internal static void NormalizeLineBreaks(ref string text)
		{
			text = text.Replace("\r\n", " ");
			text = text.Replace("\n\r", " ");
			text = text.Replace('\n', ' ');
			text = text.Replace('\r', ' ');
		}

		
		/// <summary>
		/// Splits on '\n', '\r' and '\0' and measures each non-empty line. The width is the widest
		/// line and the height is the sum of the line heights, so blank lines add no height and
		/// empty text gives 0 by 0.
		/// </summary>
		internal static SizeF MeasureMultilineText(Graphics graphics, string text, Font font)
		{
			char[] chars = new char[]
			{
				'\n',
				'\r',
				'\0'
			};
			SizeF size = default(SizeF);
			System.Collections.ArrayList arrayList = new System.Collections.ArrayList();
			DrawingUtils.SplitIntoList(text, arrayList, chars);
			for (int i = 0; i<arrayList.Count; i++)
			{
				SizeF sizeF = graphics.MeasureString((string)arrayList[i], font);
				size.Width = (float)DrawingUtils.maxF((double)sizeF.Width, (double)size.Width);
				size.Height += sizeF.Height;
			}
			return size;
		}
	}
}
