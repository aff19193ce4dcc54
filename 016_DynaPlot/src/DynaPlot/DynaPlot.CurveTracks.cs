using XenoCode.User;
using System;
using System.Drawing;
using System.Windows.Forms;
using IO = System.IO;
using Microsoft.Win32;
using System.Resources;
using DataSeries;


namespace DynaPlot
{
	/// <summary>
	/// This is a user control that enables interactive plotting of data curves and tolerance 
	/// curves. The dependent scales as well as the independent scale can use a linear 
	/// or logarithmic scale.
	/// </summary>
	public partial class DynaPlot : System.Windows.Forms.UserControl
	{
		#region Methods

		/// <summary>
		/// Moves the selected cursor to new coordinates. Unless the cursor is floating it is
		/// placed on the point of its curve that lies closest to the coordinates.
		/// </summary>
		/// <param name="xNew">The new x-coordinate of the movable cursor</param>
		/// <param name="yNew">The new y-coordinate of the movable cursor</param>
		internal void MoveCursorTo(double xNew, double yNew)
		{
			// No cursors at all
			if (cursorSet.ShownCount == 0)
				return;

			int yAxis = ActiveAxis.Index;
			int curveIndex = Cursors.cursorStates[Cursors.activeIndex].m_nLockedToCurve;
			int pointIndex = Cursors.cursorStates[Cursors.activeIndex].m_nLockIndex;
			double xPos, yPos;

			// Where the cursor is right now
			if (!cursorSet.Floating.IsOn() && pointIndex >= 0)
			{
				Curve lockedCurve = Curves[curveIndex].Curve;
				yAxis = lockedCurve.YAxis;
				xPos = lockedCurve.GetScaledX(pointIndex, XAxis.ScaleType);
				yPos = lockedCurve.GetScaledY(pointIndex, YAxes[yAxis].ScaleType);
			}
			else
			{
				xPos = Cursors.cursorStates[Cursors.activeIndex].m_OldX;
				yPos = Cursors.cursorStates[Cursors.activeIndex].m_OldY;
			}

			// The old position is turned into pixels before the cursor state changes, so that
			// DrawCursor can erase the cursor where it was last drawn.
			int fromX = XToPixel(xPos);
			int fromY = YToPixel(yPos, yAxis);

			xPos = xNew;
			yPos = yNew;
			// With a negative curve index or no curves the point index stays as it was, and the
			// cursor is only locked again if it already had a point.
			if (!cursorSet.Floating.IsOn() && Curves.Count != 0 && curveIndex >= 0)
				pointIndex = FindClosestPointIndex(Curves[curveIndex].Curve, xPos, yPos);

			// Now place the cursor at the new coordinates
			if (!cursorSet.Floating.IsOn() && pointIndex >= 0)
			{
				Cursors.cursorStates[Cursors.activeIndex].m_nLockIndex = pointIndex;
				Curve curveForCursor = Curves[curveIndex].Curve;
				yAxis = curveForCursor.YAxis;
				xPos = curveForCursor.GetScaledX(pointIndex, XAxis.ScaleType);
				yPos = curveForCursor.GetScaledY(pointIndex, YAxes[yAxis].ScaleType);
			}

			// The stored position is the snapped point when the cursor is locked, so a later move
			// starts from the point actually shown.
			Cursors.cursorStates[Cursors.activeIndex].m_OldX = xPos;
			Cursors.cursorStates[Cursors.activeIndex].m_OldY = yPos;

			int toX = XToPixel(xPos);
			int toY = YToPixel(yPos, yAxis);

			PaintCursorLabels(null);
			DrawCursor(fromX, fromY, toX, toY);
		}

		/// <summary>
		/// Returns the index of the point closest to (xVal, yVal), or -1 when the curve has no
		/// points. For a function curve only x counts and a binary search is used, which relies on
		/// x rising with index; other curves are searched point by point in pixel space.
		/// </summary>
		private int FindClosestPointIndex(Curve selectedCurve, double xVal, double yVal)
		{
			int nPts = selectedCurve.GetCount();
			int nMinIndex = -1;
			// Any real squared pixel distance is below this start value, so the first point always
			// becomes the first candidate.
			double distMin = 1E+100;
			int yAxisIndex = selectedCurve.YAxis;

			if (selectedCurve.IsAFunction)
			{
				// Find where in the curve the x-value lies
				if (nPts == 0)
					return -1;
				int start = 0;
				int end = nPts - 1;
				int midPoint = (end + start) / 2;
				double xMid = selectedCurve.xValues.GetValue(midPoint);
				// The loop ends with start and end one apart and xVal above the x at start, so
				// midPoint sits at the lower of the two points. For x values 1, 3, 5, 7 and xVal
				// 4.5 it stops at index 1 (x = 3).
				while (end - start > 1)
				{
					if (xVal > xMid)
						start = midPoint;
					else
						end = midPoint;
					midPoint = (end + start) / 2;
					xMid = selectedCurve.xValues.GetValue(midPoint);
				}

				// The search can land below xVal, so the next point is checked as well; in the
				// example above 5 lies closer to 4.5 than 3 does and index 2 is returned.
				if (midPoint < nPts - 1)
				{
					double xNext = selectedCurve.xValues.GetValue(midPoint + 1);
					if (Math.Abs(xVal - xNext) < Math.Abs(xVal - xMid))
						midPoint++;
				}
				return midPoint;
			}

			// Distances are measured in pixels so that each axis counts by how far it is drawn on
			// screen, whatever its scale or units.
			int xPixel = XToPixel(xVal);
			int yPixel = YToPixel(yVal, yAxisIndex);
			for (int j = 0; j < nPts; j++)
			{
				double pixelDistanceX = xPixel - XToPixel(selectedCurve.xValues.GetValue(j));
				double pixelDistanceY = yPixel - YToPixel(selectedCurve.yValues.GetValue(j), yAxisIndex);
				double dist = pixelDistanceX * pixelDistanceX + pixelDistanceY * pixelDistanceY;
				if (dist < distMin)
				{
					distMin = dist;
					nMinIndex = j;
				}
			}
			return nMinIndex;
		}

		private int CountCursorTextLines(System.Drawing.Rectangle marginSize, Graphics canvas)
		{
			int textLines = 1;
			if(this.cursorSet.ShownCount > 0)
			{
				SizeF sizeF;
				string s = BuildCursorText(0);
				// The widths of the cursor labels are only measured when exactly two cursors are
				// shown; otherwise one line is kept.
				if(this.cursorSet.ShownCount == 2)
				{
					string s2 = BuildCursorText(1);
					sizeF = DrawingUtils.MeasureMultilineText(canvas, s + "    " + s2, this.InfoText.Font);
					if(sizeF.Width > marginSize.Width)
					{
						textLines = 3;
					}
					string[] s5 = new string[]{s, "    ", s2, "    ", BuildCursorText(2)};
					sizeF = DrawingUtils.MeasureMultilineText(canvas, string.Concat(s5), this.InfoText.Font);
					if(sizeF.Width > marginSize.Width)
					{
						// Three lines found by the first check are kept; otherwise at least two
						// are used.
						textLines = DrawingUtils.maxint(2, textLines);
					}
				}
			}
			return textLines;
		}

		private void RebuildCurveSegments()
		{
			for (int i = 0; i < Curves.Count; i++)
			{
				Curve curve = Curves[i].Curve;
				if (curve.Segments.Count > 0)
					BuildTransitionPoints(curve);
			}

			for (int i = 0; i < toleranceCurves.Count; i++)
			{
				Curve curve = toleranceCurves[i].Curve;
				if (curve.Segments.Count > 0)
					BuildTransitionPoints(curve);
			}
		}

		/// <summary>
		/// Splits a segmented curve into tracks, each with its own color, line style and transition point.
		/// </summary>
		/// <returns>False if a transition point cannot be shown on a logarithmic scale</returns>
		private bool BuildTransitionPoints(Curve curve)
		{
			int nPts = curve.GetCount();
			int lastSegment = 0;
			int start = 0;
			if (curve.Segments.Count == 0)
				return true;

			curve.pointSet.Clear();
			int yAxis = curve.YAxis;

			// Find the last segment that holds points of the curve
			for (int s = 0; s < curve.Segments.Count; s++)
			{
				lastSegment = s;
				int segmentSize = curve.Segments[s].Size;
				// Stops at the first segment whose end reaches the last point; later segments hold
				// no points and get no track.
				if (start + segmentSize >= nPts)
					break;
				start += segmentSize;
			}

			start = 0;
			for (int seg = 0; seg <= lastSegment; seg++)
			{
				double xTransition = 0.0;
				double yTransition = 0.0;
				int size = curve.Segments[seg].Size;
				// A negative size or one that runs past the end is cut down to the points left;
				// when none are left the curve ends here.
				if (size < 0 || size + start > nPts)
				{
					size = nPts - start;
					if (size <= 0)
						return true;
				}

				bool noTransition = false;
				TransitionControl control = curve.Segments[seg].TransitionControl;
				ScaleType xScale = XAxis.ScaleType;
				ScaleType yScale = YAxes[yAxis].ScaleType;

				if (control == TransitionControl.ExplicitPoint)
				{
					xTransition = curve.Segments[seg].TransitionPointX;
					// A transition point at or below zero cannot be placed on a logarithmic axis,
					// so the whole split is rejected.
					if (xScale == ScaleType.Log && xTransition <= 0.0)
						return false;
					yTransition = curve.Segments[seg].TransitionPointY;
					if (yScale == ScaleType.Log && yTransition <= 0.0)
						return false;
				}
				else if (control == TransitionControl.LastPoint && size >= 1)
				{
					xTransition = curve.GetXValue(start + size - 1);
					yTransition = curve.GetYValue(start + size - 1);
				}
				else if (control == TransitionControl.HalfwayPoint && size >= 1)
				{
					xTransition = curve.GetXValue(start + size - 1);
					yTransition = curve.GetYValue(start + size - 1);
					// The last segment has no next point, so its transition stays on its own last
					// point.
					if (start + size - 1 < nPts - 1)
					{
						// Halfway to the first point of the next segment
						if (xScale != ScaleType.Lin)
							xTransition = Math.Sqrt(xTransition * curve.GetXValue(start + size));
						else
							xTransition = 0.5 * (xTransition + curve.GetXValue(start + size));

						if (yScale != ScaleType.Lin)
							yTransition = Math.Sqrt(yTransition * curve.GetYValue(start + size));
						else
							yTransition = 0.5 * (yTransition + curve.GetYValue(start + size));
					}
				}
				else
				{
					noTransition = true;
				}

				// The start advances even without a transition, so the points of the next segment
				// stay aligned.
				start += size;
				if (!noTransition)
				{
					curve.pointSet.AddTrack(new CurveSettings(size, xTransition, yTransition,
						curve.Segments[seg].Color, curve.Segments[seg].Style));
				}
			}

			// The points after the last segment use the curve's own pen
			if (start < nPts)
			{
				curve.pointSet.AddTrack(new CurveSettings(nPts - start, curve.GetXValue(start), curve.GetYValue(start),
					curve.PenStyle.Color, curve.PenStyle.Style));
			}
			return true;
		}

		/// <summary>
		/// A curve on a logarithmic scale must not hold values less than or equal to zero.
		/// </summary>
		private bool ValidateLogScaleCurve(Curve curve)
		{
			if (curve != null)
			{
				int nPts = curve.GetCount();
				ScaleType xScale = XAxis.ScaleType;
				if (xScale == ScaleType.Log)
				{
					// For a function curve only the first and last x are checked, which relies on
					// x rising with index.
					if (curve.IsAFunction)
					{
						if (curve.GetScaledX(0, xScale) <= 0.0)
							return false;
						if (curve.GetScaledX(nPts - 1, xScale) <= 0.0)
							return false;
					}
					else
					{
						for (int i = 0; i < nPts; i++)
						{
							if (curve.GetScaledX(i, xScale) <= 0.0)
								return false;
						}
					}
				}

				ScaleType yScale = YAxes[curve.YAxis].ScaleType;
				if (yScale == ScaleType.Log)
				{
					for (int i = 0; i < nPts; i++)
					{
						if (curve.GetScaledY(i, yScale) <= 0.0)
							return false;
					}
				}
			}
			return true;
		}

		private void RefreshCurve(Curve curve)
		{
			curve.pointSet.Clear();
			// The curve stays locked unless a tolerance comparison below yields at least one
			// track.
			curve.IsLocked = true;
			if (curve.GetCount() == 0)
				return;

			if (curve.Segments.Count > 0)
			{
				BuildTransitionPoints(curve);
				return;
			}

			int yAxis = curve.YAxis;
			ToleranceCurves tolerances = toleranceCurves;
			for (int i = 0; i < Curves.Count; i++)
			{
				DataCurve dataCurve = Curves[i];
				if (dataCurve.Curve == curve && dataCurve.ToleranceCurves.Count != 0)
				{
					// The curve's own tolerance curves share its axis
					tolerances = dataCurve.ToleranceCurves;
					// Tolerance curves that belong to this data curve are moved to its y-axis so
					// that the axis check below lets them through.
					for (int j = 0; j < tolerances.Count; j++)
						tolerances.GetCurve(j).YAxis = yAxis;
					break;
				}
			}

			int count = tolerances.Count;
			// A filled closed curve is not split against tolerance curves.
			if ((curve.Style & CurveStyles.Filled) != 0 && curve.IsClosedCurve())
				return;

			for (int i = 0; i < count; i++)
			{
				Curve toleranceCurve = tolerances.GetCurve(i);
				// Tolerance curves that are empty, segmented or on another y-axis are left out of
				// the comparison.
				if (toleranceCurve.GetCount() == 0 || toleranceCurve.Segments.Count > 0)
					continue;
				if (toleranceCurve.YAxis != yAxis)
					continue;

				TrackCollection segments = Curve.BuildToleranceSegments(curve, tolerances[i],
					XAxis.ScaleType == ScaleType.Log, YAxes[yAxis].ScaleType == ScaleType.Log);
				// Tracks from each tolerance curve are merged into the ones built so far rather
				// than replacing them.
				curve.pointSet = TrackCollection.Merge(curve.pointSet, segments);
				if (curve.pointSet.Count != 0)
					curve.IsLocked = false;
			}
		}

		private void RefreshAllCurves()
		{
			int count = Curves.Count;
			for (int i = 0; i < count; i++)
				RefreshCurve(Curves[i].Curve);
		}

		internal void UpdateCurve(Curve curve)
		{
			// A null curve refreshes every data curve.
			if (curve == null)
			{
				RefreshAllCurves();
				base.Invalidate();
				return;
			}

			if (!ValidateLogScaleCurve(curve))
				throw new Exception(ErrorCode.IllegalCurvePointWithLog);

			// A marked curve causes every curve to be refreshed instead of just this one.
			if (curve.IsMarked)
				RefreshAllCurves();
			else
				RefreshCurve(curve);
			// Locked cursors stay on their points of the changed data.
			RefreshCursors();
			base.Invalidate();
		}

		private void DrawCurves(Graphics canvas, bool forPrinting)
		{
			// Tolerance curves first, so that the data curves end up on top
			DrawCurveCollection(canvas, toleranceCurves, forPrinting);
			for (int i = 0; i < Curves.Count; i++)
				DrawCurveCollection(canvas, Curves[i].ToleranceCurves, forPrinting);
			DrawCurveCollection(canvas, Curves, forPrinting);
		}

		#endregion

	}
}
