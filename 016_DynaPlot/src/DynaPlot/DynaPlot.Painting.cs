/*
 * Renders the plot control. DrawPlot first checks the axis scales; on the first bad setting it
 * paints an error over the client area and stops. Otherwise it paints into a cached off-screen
 * bitmap in layers: style, axes, overlay, curves and markers. It then copies the bitmap to the
 * screen and adds the cursor and selection frame on top. The title, unit and tick helpers split
 * their text into lines at newline, carriage return and null characters, then place each line
 * relative to plotArea or Layout. DrawYUnit can also clear autoScaling as a side effect.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Drawing.Text;

using System.Security;
using System.Security.Policy;
using System.Security.Permissions;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Windows.Forms.Design;

namespace DynaPlot
{
	public partial class DynaPlot : UserControl
	{               			
		#region Drawing and GDI resources
		/// <summary>
		/// Each validation failure calls DrawError with the whole client area and returns before
		/// the bitmap is touched, so only the first failing check is reported.
		/// </summary>
		private void DrawPlot( Graphics screen, bool paintState )
		{
			if(DataSeries.LicenseChecker.IsUnregisteredTrial())
				DataSeries.LicenseChecker.RegisterExtension( ComponentId, ControlTypeId );

			int i;
			// if canvas size is 0, we have a problem
			// this can happen when for example the window is iconified
			if ( ClientRectangle.Width == 0 || ClientRectangle.Height == 0 )
				return;
			// An empty range, where From equals To, is refused on the X axis and on both Y axes,
			// index 0 and 1.
			if (this.XAxis.From == this.XAxis.To
				|| this.YAxes[0].From == this.YAxes[0].To
				|| this.YAxes[1].From == this.YAxes[1].To)
			{
				DrawError( screen, this.ClientRectangle, ErrorCode.IllegalScaleValues );
				return;
			}
			// A log scale needs both ends strictly positive; for example, From 0 with To 100 is
			// refused.
			if (this.XAxis.ScaleType == ScaleType.Log)
			{
				if (this.XAxis.From <= 0.0 || this.XAxis.To <= 0.0)
				{
					DrawError( screen, this.ClientRectangle, ErrorCode.IllegalScaleValues );
					return;
				}
			}
			// Axis values are in days here, so they are scaled by OneDayTicks before being
			// compared with the DateTime tick limits.
			if (this.XAxis.Annotation == AnnotationType.DateTime)
			{
				// Both From and To are range-checked against DateTime. The cast is taken after
				// multiplying days by ticks per day.
				if ((long)(this.XAxis.From * DynaPlot.OneDayTicks) < DateTime.MinValue.Ticks
					|| (long)(this.XAxis.From * DynaPlot.OneDayTicks) > DateTime.MaxValue.Ticks
					|| (long)(this.XAxis.To * DynaPlot.OneDayTicks) < DateTime.MinValue.Ticks
					|| (long)(this.XAxis.To * DynaPlot.OneDayTicks) > DateTime.MaxValue.Ticks)
				{
					DrawError( screen, this.ClientRectangle, ErrorCode.IllegalTimeScaleValues );
					return;
				}
			}
			// The same log-scale and DateTime checks as for X run for Y axes 0 and 1.
			for (i = 0; i < 2; i++)
			{
				if (this.YAxes[i].ScaleType == ScaleType.Log)
				{
					if (this.YAxes[i].From <= 0.0 || this.YAxes[i].To <= 0.0)
					{
						DrawError( screen, this.ClientRectangle, ErrorCode.IllegalScaleValues );
						return;
					}
				}
				if (this.YAxes[i].Annotation == AnnotationType.DateTime)
				{
					if ((long)(this.YAxes[i].From * DynaPlot.OneDayTicks) < DateTime.MinValue.Ticks
						|| (long)(this.YAxes[i].From * DynaPlot.OneDayTicks) > DateTime.MaxValue.Ticks
						|| (long)(this.YAxes[i].To * DynaPlot.OneDayTicks) < DateTime.MinValue.Ticks
						|| (long)(this.YAxes[i].To * DynaPlot.OneDayTicks) > DateTime.MaxValue.Ticks)
					{
						DrawError( screen, this.ClientRectangle, ErrorCode.IllegalTimeScaleValues );
						return;
					}
				}
			}
			// This check reports an error, but the repeat after ChartStyle.Paint throws instead,
			// so a change made during painting surfaces as an exception.
			if (!this.HasUniformResolution())
			{
				DrawError( screen, this.ClientRectangle, ErrorCode.InequalScaling );
				return;
			}

			// The bitmap is kept between paints and replaced only when it is null or its size
			// differs from the client area; for example, a resize from 300x200 to 320x200
			// allocates a new one.
			if ((this.plotBitmap == null) || this.plotBitmap.Width != this.ClientRectangle.Width 
				|| this.plotBitmap.Height != this.ClientRectangle.Height)
				this.plotBitmap = new Bitmap(this.ClientRectangle.Width, this.ClientRectangle.Height);

			Graphics g = Graphics.FromImage( plotBitmap );
			
			// Layers are drawn in this order, so each one paints over the ones before it.
			ChartStyle.Paint( g, this.ClientRectangle, paintState, this.Focused );
			if (!this.HasUniformResolution())
				throw new Exception( ErrorCode.InequalScaling );
			DrawAxes( g, this.ClientRectangle );
			DrawOverlay( g );
			DrawCurves( g, false );
			DrawMarkers( g );
			// The bitmap is copied unscaled at 0,0. The cursor pixels and selection frame are then
			// drawn straight on the screen, so they never enter the cached bitmap.
			screen.DrawImageUnscaled( plotBitmap, 0, 0 );
			UpdateCursorPixels(screen);
			if ((isDragging && frameDrawn) || cursorModeActive)
				DrawSelectionFrame();
			g.Dispose();
			
			// Markers are reset after every paint, and the one under the last mouse position is
			// highlighted again only while the control has focus.
			for (i = 0; i < markers.Count; i++)
				markers[i].Reset();
			
			if (this.Focused)
				HighlightMarkerAt( lastMousePosition );
		}

		private void DrawTitle( Graphics graphics, int top, int left, int right )
		{
			int i;
			Point pt;
			ArrayList sArray = new ArrayList();
			char[] delimiters = new char[3]{ '\n', '\r', '\0' };
			SizeF size = new SizeF();
			DataSeries.DrawingUtils.SplitIntoList( this.TitleText.Text, sArray, delimiters );
			int startYpos = top + this.TitleText.GetFramingRect().Height / 2;
			// One eighth of the text height is added as a small downward offset to every title
			// line.
			int schmittlength = this.TitleText.GetTextSize().Height / 8;
			int ypos = startYpos + schmittlength;
			int xcenter = (right + left) / 2;
			Rectangle br = this.TitleText.GetFramingRect();
			// Horizontal lines are centred on startXpos and clamped to left. For example, with
			// left 0, right 400 and framing width 100, startXpos is 250 and a 60-wide line gets lx
			// 220.
			int startXpos = xcenter + br.Width / 2;
			pt = TitleText.GetTransformedOrigin();
			i = 0;
			foreach ( string str in sArray )
			{
				int lx;
				if ( TitleText.Orientation == 0 )
				{
					size = DataSeries.DrawingUtils.MeasureMultilineText( graphics, str, TitleText.Font );
					lx = ( int ) ( startXpos - size.Width / 2.0f );
					lx = DataSeries.DrawingUtils.maxint( left, lx );
				}
				else
					lx = (right + left) / 2;
				// Each further line is shifted by i times the transformed origin, so lines follow
				// the text orientation.
				this.TitleText.Draw( lx + i * pt.X, ypos + i * pt.Y, str, graphics );
				i++;
			}
			return;
		}
		private void DrawXTitle( Graphics graphics, int ybase )
		{
			int i;
			Point pt;
			ArrayList sArray = new ArrayList();
			SizeF size = new SizeF();
			char[] delimiters = new char[3]{ '\n', '\r', '\0' };
			DataSeries.DrawingUtils.SplitIntoList( XTitleText.Text, sArray, delimiters );
			int xstart = (plotArea.Right + plotArea.Left) / 2 + XTitleText.GetFramingRect().Width / 2;
			int ystart = ybase - XTitleText.GetFramingRect().Height / 2;
			pt = XTitleText.GetTransformedOrigin();
			i = 0;
			foreach ( string str in sArray )
			{
				int lx;
				if ( XTitleText.Orientation == 0 )
				{
					size = DataSeries.DrawingUtils.MeasureMultilineText( graphics, str, XTitleText.Font );
					lx = ( int ) ( xstart - size.Width / 2.0f );
					lx = DataSeries.DrawingUtils.maxint( plotArea.Left, lx );
				}
				else
					lx = (plotArea.Right + plotArea.Left) / 2;
				// size is only measured for horizontal text. For rotated text its width stays zero
				// and every line is drawn; horizontal lines as wide as the plot area are skipped.
				if ( size.Width < plotArea.Width )
					this.XTitleText.Draw( lx + i * pt.X, ystart + i * pt.Y, str, graphics );
				i++;
			}
			return;
		}
		/// <summary>
		/// Each line is centred vertically between plotArea bottom and top, and xpos moves by one
		/// text height per line.
		/// </summary>
		private void DrawYTitle( Graphics graphics, int xpos, int index )
		{
			int s;
			ArrayList sArray = new ArrayList();
			int ystart, ytrack, width;
			string str;

			char[] delimiters = new char[3]{ '\n', '\r', '\0' };

			ystart = plotArea.Bottom;
			ytrack = plotArea.Top;

			DataSeries.DrawingUtils.SplitIntoList( this.YTitleTexts[index].Text, sArray, delimiters );
			s = YTitleTexts[index].GetTextSize().Height;

			foreach ( string line in sArray )
			{
				str = line;
				width = YTitleTexts[index].MeasureRotatedWidth( str, graphics );
				DataSeries.DrawingUtils.MeasureMultilineText( graphics, str, YTitleTexts[index].Font );
				// The sign of the sine (the cosine is about zero at both 90 and -90 degrees)
				// decides which way the text runs, so xpos moves by one text height to the
				// right or to the left per line.
				if ( YTitleTexts[index].IsSinPositive() )
				{
					// For example, bottom 400, top 100, rotated width 80 and framing height 20
					// give y = (400+100+80+20)/2 = 300.
					YTitleTexts[index].Draw( xpos, ( ystart + ytrack + width +
						YTitleTexts[index].GetFramingRect().Height ) / 2, str, graphics );
					xpos += s;
				}
				else
				{
					YTitleTexts[index].Draw( xpos, ( ystart + ytrack - width -
						YTitleTexts[index].GetFramingRect().Height ) / 2, str, graphics );
					xpos -= s;
				}
			}
			return;
		}
		
		private void DrawXUnit( Graphics graphics, int xcenter, int ybase )
		{
			int ypos, xpos, i;
			ArrayList sArray = new ArrayList();
			Point pt;

			char[] delimiters = new char[3]{ '\n', '\r', '\0' };
			DataSeries.DrawingUtils.SplitIntoList( this.XUnitText.Text, sArray, delimiters );
				ypos = ybase - 
					this.XUnitText.GetFramingRect().Height / 2 - 2;
			// The start x sits half the framing width plus half the text width left of xcenter.
			// Lines whose x is not right of plotArea.Left are skipped.
			xpos = xcenter - this.XUnitText.GetFramingRect().Width / 2 - 
				this.XUnitText.GetTextSize().Width / 2;
			pt = XUnitText.GetTransformedOrigin();

			i = 0;
			foreach(string s2 in sArray)
			{
				DataSeries.DrawingUtils.MeasureMultilineText( graphics, s2, 
					XUnitText.Font );
				if ( xpos + i * pt.X > plotArea.Left )
					XUnitText.Draw( xpos + i * pt.X, ypos + i * pt.Y, 
						s2, graphics );
				i++;
			}
		} 

		private void DrawYUnit( Graphics graphics, int ybase, int xpos, int index )
		{
			int ystart, i, assignedWidth;
			Point pt;
			ArrayList sArray = new ArrayList();
			string str;
			char[] delimiters = new char[3]{ '\n', '\r', '\0' };

			DataSeries.DrawingUtils.SplitIntoList( YUnitTexts[index].Text, sArray, delimiters );
			xpos += YUnitTexts[index].GetFramingRect().Width / 2;
			ystart = ybase + 
				YUnitTexts[index].GetFramingRect().Height / 2 +
				YUnitTexts[index].GetTextSize().Height / 2;
			assignedWidth = YUnitTexts[index].GetFramingRect().Width;

			pt = YUnitTexts[index].GetTransformedOrigin();
			i = 0;

			foreach(string line in sArray)
			{
				str = line;
				DataSeries.DrawingUtils.MeasureMultilineText( graphics, str, 
					YUnitTexts[index].Font );
				// For the primary axis, index 0, lines that would reach plotArea.Right are
				// skipped. The secondary axis draws every line.
				if ( index != 0 || xpos + i * pt.X + assignedWidth < plotArea.Right )
					YUnitTexts[index].Draw( xpos + i * pt.X, ystart + i * pt.Y, 
						str, graphics );
				i++;
			}
			// If the primary unit text runs past where the centred title starts, autoScaling is
			// turned off. For example, left 0, right 600 and title width 200 give a limit of 200.
			if ( index == 0 && xpos + i * pt.X + assignedWidth >
				( plotArea.Left + plotArea.Right - TitleText.GetFramingRect().Width ) / 2 )
				autoScaling = false;
		}

		/// <summary>
		/// Draws a vertical tick from y+length up to y at x, only when XAxis.TickMarks is set.
		/// </summary>
		private void DrawAxisTicks( Graphics graphics, Pen pen, int x, int length, int y )
		{
			if (XAxis.TickMarks )
				DataSeries.DrawingUtils.DrawSegment(graphics, pen, x, y + length, x, y);
		}
		/// <summary>
		/// Axis 0 ticks extend left from Layout.GetLeft(); the other axis's ticks extend right from
		/// Layout.GetRight().
		/// </summary>
		private void DrawTickMarks( Graphics graphics, Pen pen, int length, int y, int index )
		{
			if(YAxes[index].TickMarks)
			{
				int x;
				if (index == 0)
				{
					x = Layout.GetLeft();
					int newx = x - length;
					DataSeries.DrawingUtils.DrawSegment(graphics, pen, x, y,
						newx, y);
				}
				else
				{
					x = Layout.GetRight();
					int newx = x + length;
					DataSeries.DrawingUtils.DrawSegment(graphics, pen, x, y,
						newx , y);
				}
			}
		}

		private void DrawOverlay( Graphics graphics )
		{
			// When CheckLicense succeeds, the legend text is drawn at the layout's bottom-right
			// and the method returns. Otherwise, backBuffer is drawn right-aligned at the
			// top-right of Layout.Bounds, but only if it exists and isDrawing is set.
			if ( DataSeries.LicenseChecker.CheckLicense( ComponentId ) )
			{
				int x = Layout.GetRight();
				int y = Layout.GetBottom();
				LegendText.Draw( x, y, LegendText.Text, graphics );
				return;
			}
			if ( backBuffer != null && isDrawing )
			{
				graphics.DrawImage( backBuffer, new Point(
					Layout.Bounds.Right - (
					(Image)backBuffer).Size.Width,
					Layout.Bounds.Top));
			}
		}
		#endregion
	} // of class
} // of ns
