/*
 * Handles the plot's axis ranges: it sets cursor shapes for the selection rectangle, switches the
 * active Y axis, scrolls and shifts the view, and saves and restores ranges. It also computes
 * autoscale extents from the curves and finds which axis labels fall in the visible range. A view
 * change is built as a BoundingBox by CreateRange, edited, and written back through SetRange and
 * ApplyRange. ApplyRange writes X and one Y axis, then calls Scroll and Zoom with the new values
 * while keepZoomStack is set. Callers then raise OnScaleChanged themselves.
 */
namespace DynaPlot
{
	using System;
	using System.Drawing;
	using System.Drawing.Imaging;
	using System.Windows.Forms;
	using Microsoft.Win32;
	using DataSeries;
	using Label=System.Windows.Forms.Label;

	public partial class DynaPlot : System.Windows.Forms.UserControl
	{
	    /// <summary> 
		/// Prepares the mouse cursor icon appropriate for the area over which the cursor hovers.
		/// </summary>
		private void UpdateCursor(Point p)
		{
			// Cursor feedback is given only while cursor mode is on and currentIndex is 0.
			if (!cursorModeActive || currentIndex != 0) return;

			// HitTest returns BorderSides flags, so a corner arrives as two sides OR-ed together
			// and maps to a diagonal cursor.
			BorderSides val  = HitTest(p.X, p.Y, SelectionRect);

			switch(val)
			{
				case BorderSides.Left:
				case BorderSides.Right:
					Cursor.Current = System.Windows.Forms.Cursors.SizeWE;
					break;
				case BorderSides.Right | BorderSides.Top:
				case BorderSides.Left | BorderSides.Bottom:
					Cursor.Current = System.Windows.Forms.Cursors.SizeNESW;
					break;
				case BorderSides.Right | BorderSides.Bottom:
				case BorderSides.Left | BorderSides.Top:
					Cursor.Current = System.Windows.Forms.Cursors.SizeNWSE;
					break;
				case BorderSides.Top:
				case BorderSides.Bottom:
					Cursor.Current = System.Windows.Forms.Cursors.SizeNS;
					break;
				case BorderSides.ALL:
					Cursor.Current = System.Windows.Forms.Cursors.Cross;
					break;
				case BorderSides.None:
					Cursor.Current = System.Windows.Forms.Cursors.Arrow;
					break;
				// Any other flag combination leaves the current cursor unchanged.
				default:					
					break;
			}
		}
		
		
		/// <summary>
		/// With checkOnly the method only reports whether a switch is allowed; both paths need
		/// cursor mode off and no drag in progress.
		/// </summary>
		private bool TrySwitchActiveAxis(bool checkOnly)
		{
			if(checkOnly)
			{
				if (cursorModeActive)
					return false;
				return !isDragging;
			}
			if(!cursorModeActive && !isDragging)
			{
				// Adding one and masking with 1 toggles between the two Y axes: index 1 gives 2&1
				// = 0, and index 0 gives 1.
				this.ActiveAxis.Index = (this.ActiveAxis.Index + 1)&1;
				this.Refresh(); 
				return true;
			}
			else
				return false;
		}
	
		/// <summary>
		/// Builds a bit mask of log-scaled axes: bit 0 is X, bit 1 is Y axis 0, and bit 2 is Y axis
		/// 1. Log X plus log Y axis 1 gives 0x05.
		/// </summary>
		internal int GetLogScaleFlags()
		{
			int nRetVal = 0;
			
			if(XAxis.ScaleType == ScaleType.Log)
				nRetVal |= 0x01;
			
			if(YAxes[0].ScaleType == ScaleType.Log)
				nRetVal |= 0x02;

			if(YAxes[1].ScaleType == ScaleType.Log)
				nRetVal |= 0x04;
			
			return nRetVal;
		}

		private void ApplyRange(BoundingBox vals, int nActiveYAx)
		{
			// The axis setters clear the zoom stack; a zoom step keeps the history it has pushed.
			keepZoomStack = true;
			this.XAxis.From = vals.left;
			this.XAxis.To = vals.right;
			this.YAxes[nActiveYAx].From = vals.bottom;
			this.YAxes[nActiveYAx].To = vals.top;

			// Scroll takes the new From and Zoom the new To, X first and then the given Y axis.
			// The other Y axis is not touched.
			ScrollXAxis(this.XAxis.From);
			ZoomXAxis(this.XAxis.To);
			ScrollAxis(this.YAxes[nActiveYAx].From, nActiveYAx);
			ZoomAxis(this.YAxes[nActiveYAx].To, nActiveYAx);
			keepZoomStack = false;

			// Invalidate only queues a repaint, unlike the Refresh used when the active axis is
			// toggled.
			this.Invalidate();
			return;
		}

		/// <summary>
		/// Unknown edges yield 0, as in GetEdgeOffset below.
		/// </summary>
		internal int GetEdgeSpacing(Edge ColorEdge)
		{
			switch(ColorEdge)
			{
				case Edge.Top:return Layout.GetTop();
				case Edge.Left:return Layout.GetLeft();
				case Edge.Right:return Layout.GetRight();
				case Edge.Bottom:return Layout.GetBottom();
			}

			return 0;

		}

		internal int GetEdgeOffset(Edge ColorEdge)
		{
			switch(ColorEdge)
			{
				case Edge.Top: return edgeInsets.Top;
				case Edge.Bottom:return edgeInsets.Bottom;
				case Edge.Right:return edgeInsets.Right;
				case Edge.Left:return edgeInsets.Left;
			}

			return 0;
		}
	
	
		private BoundingBox CreateRange(int nActiveYAx)
		{	   
			// Packs the X range with the given Y axis's range in the slots ApplyRange reads, so
			// editing the box and passing it back changes only those edges.
			return new BoundingBox(this.XAxis.From, YAxes[nActiveYAx].To, XAxis.To, YAxes[nActiveYAx].From);
		}

		/// <summary>
		/// Stores the current ranges of all three axes, which RescaleAxes later restores.
		/// </summary>
		internal void SaveAxisRanges()
		{            
			XAxis.SaveRange();            
			YAxes[0].SaveRange();
			YAxes[1].SaveRange(); 
		}

		internal void RescaleAxes()
		{
			// Both scale histories are emptied before the saved ranges come back.
			for(int i = 0; i < 2; i++)
				scaleHistory[i].Clear();

			XAxis.RestoreRange();
			YAxes[0].RestoreRange();
			YAxes[1].RestoreRange();

			// Each axis is scrolled to its restored From and zoomed to its restored To. Here
			// keepZoomStack is not set, unlike in ApplyRange, and OnScaleChanged is raised once at
			// the end.
			ScrollXAxis(XAxis.From);
			ZoomXAxis(XAxis.To);
			ScrollAxis(YAxes[0].From, 0);
			ZoomAxis(YAxes[0].To, 0);
			ScrollAxis(YAxes[1].From, 1);
			ZoomAxis(YAxes[1].To, 1);
			OnScaleChanged();
		}

		private void SetRange(BoundingBox xz,int nActiveYAx)
		{
			ApplyRange(xz,nActiveYAx);
		}
		
		private bool ScrollView(ActionType direction, bool fast, bool bothYAxes)
		{
			int 					cWidth , cHeight;
			int 					nLeft, nRight;
			int 					nTop, nBottom;
			int 					scrollStep;
			BoundingBox 			zvActive;
			BoundingBox 			zvOther;
			bool 					bYChanged = false;


			cWidth 		= plotArea.Width;
			cHeight 	= plotArea.Height;

			nLeft 		= plotArea.X;
			nRight 		= plotArea.X + plotArea.Width;
			nBottom 	= plotArea.Y + plotArea.Height;
			nTop 		= plotArea.Y;

			// The step is a fraction of the plot size, with integer division. A width of 400 gives
			// 400/40 = 10 pixels, or 400/2 = 200 pixels for a fast scroll. maxF
			// keeps it at 1 pixel or more.
			scrollStep 	= 40;
			if(fast) scrollStep = 2;			

			// Both boxes are taken before either is changed, so zvOther holds the other Y axis's
			// range as it stood.
			zvActive = CreateRange(ActiveAxis.Index);
			zvOther = CreateRange(1 - ActiveAxis.Index);


			switch(direction)
			{
				case ActionType.ScrollLeft:
					// Each plot edge moves by the same pixel step and is mapped back to data
					// through PixelToSnappedX. With a width of 400, left edge 50, and a normal
					// scroll, the pixels 40 and 440 give the new range.
					zvActive.left = PixelToSnappedX((int)(nLeft - DrawingUtils.maxF(1d, cWidth / scrollStep)));
					zvActive.right = PixelToSnappedX((int)(nRight - DrawingUtils.maxF(1d, cWidth / scrollStep)));
					break;
				case ActionType.ScrollRight:
					zvActive.left = PixelToSnappedX((int)(nLeft + DrawingUtils.maxF(1d, cWidth / scrollStep)));
					zvActive.right = PixelToSnappedX((int)(nRight + DrawingUtils.maxF(1d, cWidth / scrollStep)));
					break;
				case ActionType.ScrollUp:
					// The pixel offset is applied in screen coordinates to both the top and the
					// bottom edge of the active axis.
					zvActive.top = PixelToSnappedY((int)(nTop - DrawingUtils.maxF(1d, cHeight / scrollStep)), ActiveAxis.Index);
					zvActive.bottom = PixelToSnappedY((int)(nBottom - DrawingUtils.maxF(1d, cHeight / scrollStep)), ActiveAxis.Index);
					bYChanged = true;
					if(bothYAxes)
					{
						// The other Y axis gets the same pixel offset but is converted with its
						// own scale.
						zvOther.top = PixelToSnappedY((int)(nTop - DrawingUtils.maxF(1d, cHeight / scrollStep)), 1 - ActiveAxis.Index);
						zvOther.bottom = PixelToSnappedY((int)(nBottom - DrawingUtils.maxF(1d, cHeight / scrollStep)), 1 - ActiveAxis.Index);
					}
					break;
				case ActionType.ScrollDown:
					zvActive.top = PixelToSnappedY((int)(nTop + DrawingUtils.maxF(1d, cHeight / scrollStep)), ActiveAxis.Index);
					zvActive.bottom = PixelToSnappedY((int)(nBottom + DrawingUtils.maxF(1d, cHeight / scrollStep)), ActiveAxis.Index);
					bYChanged = true;
					if(bothYAxes)
					{
						zvOther.top = PixelToSnappedY((int)(nTop + DrawingUtils.maxF(1d, cHeight / scrollStep)), 1 - ActiveAxis.Index);
						zvOther.bottom = PixelToSnappedY((int)(nBottom + DrawingUtils.maxF(1d, cHeight / scrollStep)), 1 - ActiveAxis.Index);
					}
					break;
				default:
					// Unhandled actions return false and leave every axis unchanged.
					return false;
			}

			// Horizontal scrolls also go through the active axis, whose Y range is written back
			// unchanged.
			SetRange(zvActive, ActiveAxis.Index);

			// The other Y axis is written only for vertical scrolls with bothYAxes set.
			if(bothYAxes && bYChanged)
				SetRange(zvOther, 1 - ActiveAxis.Index);

			OnScaleChanged();
			return true;
		}

		internal void AutoScaleAxes()
		{
			// Autoscaling is skipped while bitmap mode is on. Curves are first reconnected to
			// their axes and linked ranges merged before OnAutoScale runs.
			if(!BitmapModeSwitch.IsOn())
			{
				ReconnectCurvesToAxes();
				MergeLinkedAxisRanges();
				OnAutoScale();
			}
		}

		internal void AutoScaleAxis(AxisType axistype){
			if(!BitmapModeSwitch.IsOn())
				AutoScaleSingleAxis(axistype);
		}


		/// <summary>
		/// Only widens minV and maxV, so the caller seeds them. Curves with no points are skipped.
		/// For a curve with IsAFunction, only the first and last scaled X values are read. Other
		/// curves have every point scanned.
		/// </summary>
		internal static void ComputeExtents(
			ICurveCollection 		cl, 
			ref double 				minV, 
			ref double 				maxV,
			ScaleType				st)
		{
			for(int i=0;i<cl.Count;i++)
			{
				Curve cu = cl.GetCurve(i);

				int cnt = cu.GetCount();
				if(cnt != 0)
				{
					if(cu.IsAFunction)
					{
						if(cu.GetScaledX(0, st) < minV)
							minV = cu.GetScaledX(0, st);
						if(cu.GetScaledX(cnt-1, st) > maxV)
							maxV = cu.GetScaledX(cnt - 1, st);
					}
					else
					{
						for(int j = 0; j < cnt ; j ++)
						{
							if(cu.GetScaledX(j, st) > maxV)
								maxV = cu.GetScaledX(j, st);
							if(cu.GetScaledX(j, st) < minV)
								minV = cu.GetScaledX(j, st);
						}
					}
				}
			}

		}

		/// <summary>
		/// Considers only curves bound to yAxisIndex and scans every point of each, widening the
		/// ref bounds. It returns true if any curve uses the axis, even one with no points, which
		/// leaves the bounds as passed.
		/// </summary>
		internal static bool TryComputeYRange(
			ICurveCollection 		cl, 
			int 					yAxisIndex, 
			ref double 				yAxisMinimum, 
			ref double 				yAxisMaximum, 
			ScaleType 				yAxisScaleType)
		{
			Curve 					curve;
			int 					numberOfPoints;
			int 					currentIndex;
			int 					currentPoint;
			bool 					scaleRequested = false;

			for(currentIndex = 0 ; currentIndex < cl.Count ; currentIndex++)
			{
				curve = cl.GetCurve(currentIndex);

				numberOfPoints = curve.GetCount();

				if (curve.YAxis != yAxisIndex)
				{
					continue;
				}

				scaleRequested = true;

				for(currentPoint = 0 ; currentPoint < numberOfPoints ; currentPoint++)
				{
					if(curve.GetScaledY(currentPoint, yAxisScaleType) > yAxisMaximum)
					{
						yAxisMaximum = curve.GetScaledY(currentPoint, yAxisScaleType);
					}

					if(curve.GetScaledY(currentPoint, yAxisScaleType) < yAxisMinimum)
					{
						yAxisMinimum = curve.GetScaledY(currentPoint, yAxisScaleType);
					}
				}
			}

			return scaleRequested;
		}
		
		private void FindLabelIndices(
			AxisType 				axisType, 
			ref int 				startIndex, 
			ref int 				endIndex)
		{
			double 					axisTemp;
			double 					edgeValue;
			int 					currentIndex;
			int 					bottomIndex;
			int 					topIndex;
			int 					lowIndex;
			int 					highIndex;
			Labels 					labels	= null;
			bool 					searchBackwards;
			bool 					axisReversed;

			switch(axisType)
			{
				case AxisType.Y:labels   = labelSets[0];break;
				case AxisType.Y1:labels  = labelSets[1];break;
				case AxisType.X:
				default:labels   = axisLabels;break;
			}
			// Reads the first and last label, so the set needs at least one label. searchBackwards
			// is true when positions descend.
			searchBackwards						= labels[labels.Count-1].Position < labels[0].Position;
			switch(axisType)
			{
				case AxisType.Y:
					axisReversed				= YAxes[0].To < YAxes[0].From;
					break;
				case AxisType.Y1:
					axisReversed				= YAxes[1].To		< YAxes[1].From;
					break;
				default:
					axisReversed				= XAxis.To < XAxis.From;
					break;
			}


			switch(axisType)
			{
				case AxisType.Y:
					edgeValue 					= YAxes[0].From;
					break;
				case AxisType.Y1:
					edgeValue 					= YAxes[1].From;
					break;
				default:
					edgeValue 					= XAxis.From;
					break;
			}

			bottomIndex							= 0;
			topIndex							= labels.Count-1;

			// Bisects until two neighbouring labels bracket From. With positions 0,10,20,30,40 and
			// From 15 this ends with bottomIndex 1 and topIndex 2.
			while(topIndex > bottomIndex + 1)
			{
				currentIndex					= (topIndex + bottomIndex)/2;
				axisTemp						= labels[currentIndex].Position;
				if(axisTemp <= edgeValue)
				{
					if(searchBackwards)
						topIndex				= currentIndex;
					else
						bottomIndex				= currentIndex;
				}
				else
				{
					if(searchBackwards)
						bottomIndex	= currentIndex;
					else
						topIndex	= currentIndex;
				}
			}

			switch(axisType)
			{
				case AxisType.Y:
					edgeValue 		= YAxes[0].To;
					break;
				case AxisType.Y1:
					edgeValue 		= YAxes[1].To;
					break;
				default:
					edgeValue 		= XAxis.To;
					break;
			}

			lowIndex				= 0;
			highIndex				= labels.Count-1;

			// The same bisection for To. With To 35 it ends with lowIndex 3 and highIndex 4.
			while(highIndex > lowIndex + 1)
			{
				currentIndex		= (highIndex + lowIndex)/2;
				axisTemp			= labels[currentIndex].Position;

				if(axisTemp > edgeValue)
				{
					if(searchBackwards)
						lowIndex	= currentIndex;
					else
						highIndex	= currentIndex;
				}
				else
				{
					if(searchBackwards)
						highIndex	= currentIndex;
					else
						lowIndex	= currentIndex;
				}
			}

			// The chosen indices are the outer label of each bracketing pair. The example gives 1
			// and 4. With From 35 and To 15 on ascending labels, it gives 4 and 1.
			if(axisReversed != searchBackwards)
			{
				startIndex				= topIndex;
				endIndex				= lowIndex;
			}
			else
			{
				startIndex				= bottomIndex;
				endIndex				= highIndex;
			}

			return;
		}

		/// <summary>
		/// Moves both ends of one axis by val in data units. An X shift re-applies Y axis 0 with
		/// its range unchanged.
		/// </summary>
		private void ShiftAxis(AxisType axistype, double val)
		{
			if(axistype == AxisType.X)
			{
				BoundingBox zvTemp = CreateRange(0);
				zvTemp.left += val;
				zvTemp.right += val;
				SetRange(zvTemp, 0);
			}
			else
			{
				int nAxisIndex = axistype == AxisType.Y ? 0 : 1;
				BoundingBox zvTemp = CreateRange(nAxisIndex);
				zvTemp.bottom += val;
				zvTemp.top += val;
				SetRange(zvTemp, nAxisIndex);
			}
			this.OnScaleChanged();
		}
	}
}
