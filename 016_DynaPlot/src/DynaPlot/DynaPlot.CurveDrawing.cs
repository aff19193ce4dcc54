using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using DataSeries;

namespace DynaPlot
{
	public partial class DynaPlot
	{
		#region Curves and markers
		/// <summary>
		/// Set while the curves that lie behind the grid are drawn (DrawCurvesBehindGrid); once
		/// they were drawn in a frame, the pass after the grid leaves them out.
		/// </summary>
		private bool drawingBehindGrid;
		private bool behindGridDrawn;

		/// <summary>
		/// Draws the curves whose DrawBehindGrid is set; the layout calls it after the plot
		/// background and before the grid lines.
		/// </summary>
		internal void DrawCurvesBehindGrid(Graphics g, bool forPrinting)
		{
			drawingBehindGrid = true;
			DrawCurves(g, forPrinting);
			drawingBehindGrid = false;
			behindGridDrawn = true;
		}

		/// <summary>
		/// Draws every visible curve of the collection in DrawIndex order (the highest on top),
		/// clipped to the plot area: its bands and fill, its line by track (segments with their
		/// own colour and style, tolerance tracks alternating in and out of tolerance) and its
		/// points.
		/// </summary>
		private void DrawCurveCollection(Graphics g, ICurveCollection curves, bool forPrinting)
		{
			int count = curves.Count;
			int[] order = new int[count];
			int[] keys = new int[count];
			for (int i = 0; i < count; i++)
			{
				order[i] = i;
				keys[i] = curves.GetCurve(i).DrawIndex;
			}
			// Stable, so curves with the same draw index keep the order of the collection.
			for (int i = 1; i < count; i++)
			{
				for (int j = i; j > 0 && keys[j - 1] > keys[j]; j--)
				{
					int k = keys[j]; keys[j] = keys[j - 1]; keys[j - 1] = k;
					int o = order[j]; order[j] = order[j - 1]; order[j - 1] = o;
				}
			}

			Region oldClip = g.Clip;
			g.SetClip(plotArea);
			for (int i = 0; i < count; i++)
			{
				Curve curve = curves.GetCurve(order[i]);
				if (!curve.Visible.IsOn() || curve.GetCount() == 0)
					continue;
				if (curve.DrawBehindGrid != drawingBehindGrid && (drawingBehindGrid || behindGridDrawn))
					continue;
				DrawOneCurve(g, curve, curves is ToleranceCurves, forPrinting);
			}
			g.Clip = oldClip;
			if (curves == Curves && !drawingBehindGrid)
				behindGridDrawn = false;
		}

		private void DrawOneCurve(Graphics g, Curve curve, bool isTolerance, bool forPrinting)
		{
			int n = curve.GetCount();
			int yAxis = curve.YAxis;
			ScaleType xScale = XAxis.ScaleType;
			ScaleType yScale = YAxes[yAxis].ScaleType;
			double[] xs = new double[n];
			double[] ys = new double[n];
			for (int i = 0; i < n; i++)
			{
				xs[i] = curve.GetScaledX(i, xScale);
				ys[i] = curve.GetScaledY(i, yScale);
			}
			Point[] points = null;
			int first, last;
			BoundingBox range = CreateRange(yAxis);
			DrawingUtils.TransformPoints(plotArea, xs, ys, 0, ref points, 0, n, out first, out last, range, xScale, yScale, false, 0, 0);

			// Pens are scaled to the chart size as the texts are; a printer scales by its resolution.
			int thickness = Math.Min(ClientRectangle.Width, ClientRectangle.Height);
			double scale = forPrinting ? g.DpiX / 100.0 : 1.0;
			CurveStyles style = curve.Style;

			// The tracks of the curve: point ranges with their pen, and the point that joins each
			// to the next (a segment's transition point or a tolerance crossing).
			TrackCollection tracks = curve.pointSet;
			bool segmented = curve.Segments.Count > 0;
			int trackCount = tracks.Count > 0 ? tracks.Count : 1;
			int start = 0;
			bool hasJoin = false;
			Point join = Point.Empty;
			for (int t = 0; t < trackCount && start < n; t++)
			{
				PenStyle penStyle;
				int size;
				bool endsInJoin = false;
				Point endJoin = Point.Empty;
				if (tracks.Count == 0)
				{
					penStyle = curve.PenStyle;
					size = n;
				}
				else
				{
					CurveSettings track = tracks[t];
					size = Math.Min(track.Index, n - start);
					if (segmented)
						penStyle = new PenStyle(track.Color, track.Style, curve.PenStyle.Width);
					else
						penStyle = (t & 1) == 0 ? curve.PenStyle : curve.Penstyle2;
					if (t < tracks.Count - 1)
					{
						endsInJoin = true;
						// The join is in the curve's own values; its offsets move it as they move the points.
						double joinX = curve.OffsetX == 0.0 ? track.Minimum : xScale == ScaleType.Lin ? track.Minimum + curve.OffsetX : track.Minimum * curve.OffsetX;
						double joinY = curve.OffsetY == 0.0 ? track.Maximum : yScale == ScaleType.Lin ? track.Maximum + curve.OffsetY : track.Maximum * curve.OffsetY;
						endJoin = TransformPoint(joinX, joinY, yAxis, range);
					}
				}
				Pen pen = penStyle.CreatePen(thickness, scale, false);

				Point[] trackPoints = new Point[size + 2];
				int m = 0;
				if (hasJoin)
					trackPoints[m++] = join;
				int firstPoint = m;
				for (int i = 0; i < size; i++)
					trackPoints[m++] = points[start + i];
				if (endsInJoin)
					trackPoints[m++] = endJoin;

				DrawTrack(g, curve, pen, trackPoints, m, firstPoint, xs, ys, start, size, yAxis, range, isTolerance);
				DrawPoints(g, curve, penStyle.Color, points, start, size, curve.GetPenSegment(thickness, scale));
				pen.Dispose();

				start += size;
				// A track without points hands on its join only where it had one to start from: not at the
				// start of a curve that starts out of tolerance, but between two crossings of one line.
				hasJoin = endsInJoin && (size > 0 || hasJoin);
				join = endJoin;
			}
		}

		private Point TransformPoint(double x, double y, int yAxis, BoundingBox range)
		{
			Point[] p = null;
			int first, last;
			DrawingUtils.TransformPoints(plotArea, new double[] { x }, new double[] { y }, 0, ref p, 0, 1, out first, out last, range, XAxis.ScaleType, YAxes[yAxis].ScaleType, false, 0, 0);
			return p[0];
		}

		/// <summary>
		/// Draws one track: the filled polygon, the bands to the base line and the connecting line
		/// as the curve's style and interpolation ask. pts holds the track's points from
		/// firstPoint on (the data points start..start+size-1), with the joins to the tracks before
		/// and after it.
		/// </summary>
		private void DrawTrack(Graphics g, Curve curve, Pen pen, Point[] pts, int count, int firstPoint, double[] xs, double[] ys, int start, int size, int yAxis, BoundingBox range, bool isTolerance)
		{
			if (count == 0)
				return;
			CurveStyles style = curve.Style;
			Point[] line = pts;
			int lineCount = count;
			if (curve.InterpolationMethod == InterpolationMethod.Step && count > 1)
			{
				// Each value holds until the next point's x, then the line steps to its value.
				line = new Point[2 * count - 1];
				lineCount = 0;
				for (int i = 0; i < count; i++)
				{
					if (i > 0)
						line[lineCount++] = new Point(pts[i].X, pts[i - 1].Y);
					line[lineCount++] = pts[i];
				}
			}

			if ((style & CurveStyles.Filled) != 0)
				DrawingUtils.FillPolygon(g, pen, line, 0, lineCount);

			if ((style & (CurveStyles.Band | CurveStyles.FilledBand | CurveStyles.BandWidth)) != 0)
			{
				int baseLine = BaseLinePixel(curve, yAxis, range);
				if ((style & CurveStyles.BandWidth) != 0)
				{
					// A bar of BandWidth around each point (a factor on a logarithmic x axis).
					double half = XAxis.ScaleType == ScaleType.Log ? Math.Sqrt(curve.BandWidth) : curve.BandWidth / 2;
					for (int i = 0; i < size; i++)
					{
						double x = xs[start + i];
						int left = XAxis.ScaleType == ScaleType.Log ? TransformPoint(x / half, ys[start + i], yAxis, range).X : TransformPoint(x - half, ys[start + i], yAxis, range).X;
						int right = XAxis.ScaleType == ScaleType.Log ? TransformPoint(x * half, ys[start + i], yAxis, range).X : TransformPoint(x + half, ys[start + i], yAxis, range).X;
						int top = pts[firstPoint + i].Y;
						Point[] bar = new Point[] { new Point(left, baseLine), new Point(left, top), new Point(right, top), new Point(right, baseLine) };
						DrawBand(g, pen, style, bar, 4, true);
					}
				}
				else
				{
					// The band closes the line with the base line below (or above) it.
					Point[] band = new Point[lineCount + 2];
					band[0] = new Point(line[0].X, baseLine);
					Array.Copy(line, 0, band, 1, lineCount);
					band[lineCount + 1] = new Point(line[lineCount - 1].X, baseLine);
					DrawBand(g, pen, style, band, lineCount + 2, false);
					// Separated bands: each point is joined to the base line on its own.
					if ((style & CurveStyles.BandsSeparated) != 0 && (style & CurveStyles.Band) != 0)
					{
						for (int i = firstPoint; i < firstPoint + size; i++)
							DrawingUtils.DrawSegment(g, pen, pts[i].X, pts[i].Y, pts[i].X, baseLine);
					}
				}
			}

			if (curve.InterpolationMethod != InterpolationMethod.None && (style & CurveStyles.Edge) == 0)
				DrawingUtils.DrawPolyline(g, pen, line, 0, lineCount);

			if (isTolerance && curve.IsFlipped)
				DrawToleranceBand(yAxis, g, plotArea, pts, 0, count, curve.toleranceType, pen);
		}

		/// <summary>
		/// The pixel row of the base line: the plot's bottom or top edge for BandFromBottom and
		/// BandFromTop, otherwise BaseLineY on the curve's axis.
		/// </summary>
		private int BaseLinePixel(Curve curve, int yAxis, BoundingBox range)
		{
			if ((curve.Style & CurveStyles.BandFromBottom) != 0)
				return plotArea.Bottom - 1;
			if ((curve.Style & CurveStyles.BandFromTop) != 0)
				return plotArea.Top;
			if (YAxes[yAxis].ScaleType == ScaleType.Log && curve.BaseLineY <= 0.0)
				return plotArea.Bottom - 1;
			double x = XAxis.ScaleType == ScaleType.Log ? XAxis.To : 0.0;
			return TransformPoint(x, curve.BaseLineY, yAxis, range).Y;
		}

		/// <summary>
		/// A band: FilledBand fills it with a light grey pattern, Band draws its outline (its top is
		/// the curve's line, drawn apart, unless it is a bar); the base line side is left out when
		/// the bands are separated.
		/// </summary>
		private void DrawBand(Graphics g, Pen pen, CurveStyles style, Point[] band, int count, bool withTop)
		{
			if ((style & CurveStyles.FilledBand) != 0)
			{
				HatchBrush brush = new HatchBrush(HatchStyle.Percent50, Color.LightGray, Color.Transparent);
				g.FillPolygon(brush, band);
				brush.Dispose();
			}
			if ((style & CurveStyles.Band) != 0 || (style & (CurveStyles.FilledBand | CurveStyles.BandWidth)) == CurveStyles.BandWidth)
			{
				if (withTop)
					DrawingUtils.DrawPolyline(g, pen, band, 0, count);
				else
				{
					DrawingUtils.DrawSegment(g, pen, band[0], band[1]);
					DrawingUtils.DrawSegment(g, pen, band[count - 2], band[count - 1]);
				}
				if ((style & CurveStyles.BandsSeparated) == 0)
					DrawingUtils.DrawSegment(g, pen, band[count - 1], band[0]);
			}
		}

		/// <summary>
		/// Draws the point style of the curve at each of its points, the shapes as in the legend.
		/// </summary>
		private void DrawPoints(Graphics g, Curve curve, Color color, Point[] points, int start, int count, int penWidth)
		{
			PointStyle pointStyle = curve.PointStyle;
			if (pointStyle == PointStyle.None || count == 0)
				return;
			Pen pointPen = new Pen(color, penWidth);
			int size = 2 + penWidth;
			for (int i = start; i < start + count; i++)
			{
				Point center = points[i];
				if (!plotArea.Contains(center))
					continue;
				switch (pointStyle)
				{
					case PointStyle.Dot:
						DrawingUtils.FillRectangle(g, new SolidBrush(color), center.X, center.Y, 1, 1);
						break;
					case PointStyle.Bullet:
						DrawingUtils.FillCircle(g, pointPen, center, size);
						break;
					case PointStyle.Circle:
						DrawingUtils.DrawCircle(g, pointPen, center, size);
						break;
					case PointStyle.Box:
						DrawingUtils.FillSquare(g, pointPen, center, size);
						break;
					case PointStyle.Square:
						DrawingUtils.DrawSquare(g, pointPen, center, size);
						break;
					case PointStyle.Triangle:
						DrawingUtils.DrawTriangleUp(g, pointPen, center, size);
						break;
					case PointStyle.InvertedTriangle:
						DrawingUtils.DrawTriangleDown(g, pointPen, center, size);
						break;
					case PointStyle.Diamond:
						DrawingUtils.DrawDiamond(g, pointPen, center, size + 1);
						break;
					case PointStyle.Cross:
						DrawingUtils.DrawCross(g, pointPen, center, size);
						break;
					case PointStyle.Star:
						DrawingUtils.DrawAsterisk(g, pointPen, center, size);
						break;
					case PointStyle.VerticalLine:
						DrawingUtils.DrawVerticalLine(g, pointPen, center, size);
						break;
					case PointStyle.HorizontalLine:
						DrawingUtils.DrawHorizontalLine(g, pointPen, center, size);
						break;
					case PointStyle.Bitmap:
						curve.DrawBitmap(g, center);
						break;
				}
			}
			pointPen.Dispose();
		}

		/// <summary>
		/// Draws a marker at its position: its shape (or bitmap) with its pen, sized to the plot,
		/// and its name as text at its TextPosition; its bounds (shape and text) are kept for
		/// Markers.HitTest, and an active marker is framed.
		/// </summary>
		private void PaintMarker(Graphics graphics, Font font, Marker marker)
		{
			int x = XToPixel(marker.PositionX);
			int y = YToPixel(marker.PositionY, marker.YAxis);
			int size = marker.ScaleToPixels(Math.Min(plotArea.Width, plotArea.Height));
			Pen pen = marker.PenStyle.CreatePen(Math.Min(ClientRectangle.Width, ClientRectangle.Height), 1.0, false);
			Rectangle bounds = new Rectangle(x - size, y - size, 2 * size + 1, 2 * size + 1);

			if (marker.Type == MarkerType.Bitmap)
			{
				marker.DrawImage(graphics, x, y);
				Size imageSize = marker.GetImageSize();
				if (!imageSize.IsEmpty)
					bounds = new Rectangle(x - imageSize.Width / 2, y - imageSize.Height / 2, imageSize.Width, imageSize.Height);
			}
			else if (marker.Type == MarkerType.Vector)
				PaintMarkerVector(graphics, pen, marker, x, y, size);
			else
				DrawMarker(graphics, pen, x, y, marker.Type, size);

			TextDescriptor descriptor = marker.GetTextDescriptor();
			string text = marker.Name;
			if (font != null && descriptor.Visible && !string.IsNullOrEmpty(text))
			{
				Size textSize = Size.Ceiling(DrawingUtils.MeasureMultilineText(graphics, text, font));
				MarkerPositions position = marker.TextPosition;
				int gap = marker.Type == MarkerType.Dot ? 2 : bounds.Width / 2 + 2;
				// The flags name the side (or corner) of the text that sits at the marker, as a
				// text anchor does: Right puts the text's right end at the marker, Above its top.
				int left = x - textSize.Width / 2;
				int top = y - textSize.Height / 2;
				if ((position & MarkerPositions.Right) != 0)
					left = x - gap - textSize.Width;
				else if ((position & MarkerPositions.Left) != 0)
					left = x + gap;
				if ((position & MarkerPositions.Above) != 0)
					top = y + gap;
				else if ((position & MarkerPositions.Below) != 0)
					top = y - gap - textSize.Height;
				descriptor.Draw(left - descriptor.Location.X, top - descriptor.Location.Y, text, graphics);
				graphics.CompositingMode = CompositingMode.SourceOver;
				bounds = Rectangle.Union(bounds, new Rectangle(left, top, textSize.Width, textSize.Height));
			}

			if (marker.Active)
			{
				Pen frame = new Pen(pen.Color);
				frame.DashStyle = DashStyle.Dot;
				graphics.DrawRectangle(frame, Rectangle.Inflate(bounds, 2, 2));
				frame.Dispose();
			}
			marker.bounds = bounds;
			pen.Dispose();
		}

		/// <summary>
		/// Draws a marker of type Vector; the vector drawing supplies it.
		/// </summary>
		partial void PaintMarkerVector(Graphics graphics, Pen pen, Marker marker, int x, int y, int size);
		#endregion
	}
}
