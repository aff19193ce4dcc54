/*
 * Lays out and paints one rectangular cell: a background fill, an optional two-band bevel border
 * and an optional background bitmap. The owner assigns the containing rectangle through Bounds,
 * and SetLeftAnchor and SetTopAnchor store one anchoring rule per axis. Recalculate turns those
 * rules into the left, right, top and bottom edges, clipped to that rectangle. Paint calls
 * Recalculate first, so the edges always match the current bounds when drawing. Border thickness
 * is scaled by cell size and dpi, and the background bitmap is tiled or stretched inside the
 * border.
 */
using System;
using System.Drawing;

namespace DataSeries
{
	/// <summary>
	///     Internal class representing the panel's "enclosing frame", a rectangle with border, background, size,
	///     and position.
	/// </summary>
	internal partial class PlotCell
	{
		/// <summary>
		/// PIXEL values are used as offsets as they are; PERCENT values are multiplied by the
		/// bounds width or height and then integer-divided by 100, so 33 percent of 250 gives 82.
		/// </summary>
		internal enum SizeUnit
		{
			PIXEL,
			PERCENT
		}

		/// <summary>
		/// Picks how Recalculate places the two edges of one axis (left/right or top/bottom). LLRL
		/// places both edges from the bounds start, LLRR places the first from the start and the
		/// second inward from the end, LRRR places both from the end, and LRRL places the first
		/// from the end and the second from the start. LLW and LRW place the near edge from the
		/// start or from the end and treat the second value as a size. RRW and RLW place the far
		/// edge from the end or from the start and place the near edge one size before it.
		/// </summary>
		internal enum AnchorMode
		{
			/// <summary>
			/// No case in Recalculate handles STATIC, so the edges on that axis keep whatever
			/// values they already have.
			/// </summary>
			STATIC,
			LLRL,
			LLRR,
			LRRR,
			LRRL,
			LLW,
			LRW,
			RRW,
			RLW
		}

		protected DynaPlot.Border BorderElement; // Associated border

		protected DynaPlot.Background BackgroundElement; // Associated background bitmap
		/// <summary>
		/// Containing rectangle that Recalculate anchors against and clips the edges to.
		/// </summary>
		internal Rectangle                BoundsRect;

		private AnchorMode horizontalMode;
		private AnchorMode verticalMode;

		private int                horizontalFirstValue;
		private int                horizontalSecondValue;
		private int                verticalFirstValue;
		private int                verticalSecondValue;
		private SizeUnit           horizontalFirstUnit;
		private SizeUnit           horizontalSecondUnit;
		private SizeUnit           verticalFirstUnit;
		private SizeUnit           verticalSecondUnit;
		/// <summary>
		/// A negative value means no cap. Only the size-based modes (LLW, LRW, RRW, RLW) apply it.
		/// </summary>
		private int                maxWidth;
		private int                maxHeight;
		/// <summary>
		/// Computed edges, in the same coordinates as BoundsRect. They stay at 0 until Recalculate
		/// changes them.
		/// </summary>
		private int                left;
		private int                right;
		private int                bottom;
		private int                top;
		/// <summary>
		/// When false, Paint returns without drawing anything.
		/// </summary>
		internal  bool             visible;
		/// <summary>
		/// Fill color used in place of the background color when the background is transparent.
		/// </summary>
		internal  Color            fallbackColor;

		/// <summary>
		/// Scale passed to Border.ComputeWidth by InsetByBorder.
		/// </summary>
		private double borderScale = 1.0;
		/// <summary>
		///     Constructor.
		/// </summary>
		/// <param name="changedHandler">Handler passed on to the border and background.</param>
		public PlotCell(DynaPlot.DynaPlot.BoolChangedHandler changedHandler)
		{
			// Set border defaults
			BorderElement          = new DynaPlot.Border(changedHandler);
			// ComputeBorderThickness multiplies MaxWidth by dpi/600, so this cap of 8 means 8
			// pixels only at 600 dpi.
			BorderElement.MaxWidth = 8;
			BorderElement.Type     = DynaPlot.BorderType.FrameIn;
			BorderElement.Color    = Color.White;
			// Set resize rule defaults
			horizontalMode = AnchorMode.STATIC;
			// With both axes STATIC, Recalculate leaves left at max(0, bounds left) and right at
			// min(0, bounds right), and likewise for top and bottom. The width and height are then
			// at most 0, so Paint draws nothing until an anchor is set.
			verticalMode   = AnchorMode.STATIC;
			// Set background defaults
			BackgroundElement                  = new DynaPlot.Background(changedHandler);
			BackgroundElement.Color            = Color.Black;
			BackgroundElement.StretchBitmap    = false;
			// -1 disables the size caps in the size-based anchor modes.
			maxWidth                           = -1;
			maxHeight                          = -1;
			visible                            = true;
			left = right = 0;
			bottom = top = 0;
		}

		// Get background
		public DynaPlot.Background Background
		{
			get { return BackgroundElement; }
		}

		// Get border
		public DynaPlot.Border Border
		{
			get { return BorderElement; }
		}

		/// <summary>
		/// Setting the bounds does not move the edges; they follow only at the next Recalculate,
		/// which Paint runs itself.
		/// </summary>
		internal Rectangle Bounds
		{
			get { return BoundsRect; }
			set { BoundsRect = value; }
		}

		internal void SetBorder(int borderMaxWidth, int sizingFactor, DynaPlot.BorderType borderType, Color borderColor)
		{
			BorderElement.MaxWidth     = borderMaxWidth;
			// Per-mille of the cell's shorter side, used by ComputeBorderThickness.
			BorderElement.SizingFactor = sizingFactor;
			BorderElement.Type         = borderType;
			BorderElement.Color        = borderColor;
		}

		internal int GetHeight()
		{
			// Reflects the edges from the last Recalculate, so values read before it runs are
			// stale.
			return bottom - top;
		}

		internal int GetWidth()
		{
			return right - left;
		}

		/// <summary>
		/// Example: a 400x300 cell at 96 dpi with SizingFactor 10 and MaxWidth 8 gives size 300 and
		/// 300*10/1000 = 3. The cap is 8*0.16 = 1.28, so the thickness becomes (int)1.28 = 1. At
		/// 600 dpi the cap is 8 and the result stays 3.
		/// </summary>
		internal int ComputeBorderThickness(int dpi)
		{
			if (BorderElement.Type == DynaPlot.BorderType.None)
			{
				return 0;
			}
			int    size  = DrawingUtils.minint(GetHeight(), GetWidth());
			double scale = dpi / 600.0;
			int    thickness = size * BorderElement.SizingFactor / 1000;
			// A zero-sized cell falls back to the scaled cap instead of the proportional value.
			if (size == 0 || thickness > BorderElement.MaxWidth * scale)
			{
				thickness = (int)(BorderElement.MaxWidth * scale);
			}
			// Keeps the border at least one pixel whenever its type is not None, even when the cap
			// truncates to 0.
			if (thickness < 1)
			{
				thickness = 1;
			}
			return thickness;
		}

		internal void SetLeftAnchor(AnchorMode mode, int firstValue, SizeUnit firstUnit, int secondValue, SizeUnit secondUnit)
		{
			// Configures the whole horizontal axis (both left and right edges). The rule takes
			// effect only at the next Recalculate.
			horizontalMode        = mode;
			horizontalFirstValue  = firstValue;
			horizontalSecondValue = secondValue;
			horizontalFirstUnit   = firstUnit;
			horizontalSecondUnit  = secondUnit;
		}

		internal void SetTopAnchor(AnchorMode mode, int firstValue, SizeUnit firstUnit, int secondValue, SizeUnit secondUnit)
		{
			// Configures both the top and bottom edges, with the same mode meanings as the
			// horizontal axis.
			verticalMode        = mode;
			verticalFirstValue  = firstValue;
			verticalSecondValue = secondValue;
			verticalFirstUnit   = firstUnit;
			verticalSecondUnit  = secondUnit;
		}

		internal Color GetBackColor()
		{
			if (BackgroundElement.Transparent)
			{
				return fallbackColor;
			}
			return BackgroundElement.Color;
		}

		internal void Paint(System.Drawing.Graphics graphics, int dpi)
		{
			if (!visible)
			{
				return;
			}
			// Each RGB channel of the border color is scaled to make four shades. White (255)
			// gives 63 for dark, 127 for medium, 204 for light and 255 for full. FromArgb with
			// three arguments makes the shades opaque whatever the border's alpha.
			double darkFactor   = 0.25;
			double mediumFactor = 0.5;
			double lightFactor  = 0.8;
			double fullFactor   = 1.0;
			Color  color = BorderElement.Color;
			int r = color.R;
			color = BorderElement.Color;
			int g = color.G;
			color = BorderElement.Color;
			int b = color.B;
			Color darkColor   = Color.FromArgb((int)((double)r * darkFactor), (int)((double)g * darkFactor), (int)((double)b * darkFactor));
			Color mediumColor = Color.FromArgb((int)((double)r * mediumFactor), (int)((double)g * mediumFactor), (int)((double)b * mediumFactor));
			Color lightColor  = Color.FromArgb((int)((double)r * lightFactor), (int)((double)g * lightFactor), (int)((double)b * lightFactor));
			// The factor is 1.0, so the 255 clamp only guards the channel range.
			Color fullColor   = Color.FromArgb(DrawingUtils.minint(255, (int)((double)r * fullFactor)), DrawingUtils.minint(255, (int)((double)g * fullFactor)), DrawingUtils.minint(255, (int)((double)b * fullFactor)));
			Pen darkPen   = new Pen(new SolidBrush(darkColor));
			Pen mediumPen = new Pen(new SolidBrush(mediumColor));
			Pen lightPen  = new Pen(new SolidBrush(lightColor));
			Pen fullPen   = new Pen(new SolidBrush(fullColor));
			// The edges must be refreshed before the size check and rectangle below use them.
			Recalculate();
			if (GetWidth() < 1 || GetHeight() < 1)
			{
				return;
			}
			Rectangle outerRect      = new Rectangle(left, top, GetWidth(), GetHeight());
			int       thickness      = ComputeBorderThickness(dpi);
			// The odd pixel goes to the outer band. A thickness of 5 gives an outer band of 3 and
			// an inner band of 2.
			int       innerThickness = thickness / 2;
			int       outerThickness = thickness - innerThickness;
			Pen outerTopLeftPen;
			Pen outerBottomRightPen;
			Pen innerTopLeftPen;
			Pen innerBottomRightPen;
			// Each border type pairs a top-left and a bottom-right pen for the outer and inner
			// bands to produce the lit or shadowed bevel. The default nulls cover None, which
			// returns below before any pen is used.
			switch (BorderElement.Type)
			{
			case DynaPlot.BorderType.EtchedOut:
				outerTopLeftPen     = lightPen;
				outerBottomRightPen = mediumPen;
				innerTopLeftPen     = mediumPen;
				innerBottomRightPen = lightPen;
				break;
			case DynaPlot.BorderType.EtchedIn:
				outerTopLeftPen     = mediumPen;
				outerBottomRightPen = lightPen;
				innerTopLeftPen     = lightPen;
				innerBottomRightPen = mediumPen;
				break;
			case DynaPlot.BorderType.FrameOut:
				outerTopLeftPen     = fullPen;
				outerBottomRightPen = darkPen;
				innerTopLeftPen     = lightPen;
				innerBottomRightPen = mediumPen;
				break;
			case DynaPlot.BorderType.Sunken:
				outerTopLeftPen     = mediumPen;
				outerBottomRightPen = lightPen;
				innerTopLeftPen     = mediumPen;
				innerBottomRightPen = lightPen;
				break;
			case DynaPlot.BorderType.Raised:
				outerTopLeftPen     = lightPen;
				outerBottomRightPen = mediumPen;
				innerTopLeftPen     = lightPen;
				innerBottomRightPen = mediumPen;
				break;
			case DynaPlot.BorderType.Plain:
				outerTopLeftPen     = fullPen;
				outerBottomRightPen = fullPen;
				innerTopLeftPen     = fullPen;
				innerBottomRightPen = fullPen;
				break;
			case DynaPlot.BorderType.FrameIn:
				outerTopLeftPen     = darkPen;
				outerBottomRightPen = fullPen;
				innerTopLeftPen     = mediumPen;
				innerBottomRightPen = lightPen;
				break;
			default:
				outerTopLeftPen     = null;
				outerBottomRightPen = null;
				innerTopLeftPen     = null;
				innerBottomRightPen = null;
				break;
			}
			// Fills the full outer rectangle, including the area the border will cover, so gaps
			// between bands show the background color.
			graphics.FillRectangle(new SolidBrush(GetBackColor()), outerRect);
			if (BorderElement.Type == DynaPlot.BorderType.None)
			{
				// With no border, the bitmap covers the whole cell.
				DrawBackground(graphics, outerRect);
				return;
			}
			// Both bands on each side plus one interior pixel must fit, so a thickness of 3 needs
			// at least 7 pixels each way. Otherwise only the fill is drawn.
			if (outerRect.Width < 2 * thickness + 1 || outerRect.Height < 2 * thickness + 1)
			{
				return;
			}
			PlotFrame.DrawTopLeftEdge(graphics, outerTopLeftPen, outerRect, outerThickness);
			PlotFrame.DrawBottomRightEdge(graphics, outerBottomRightPen, outerRect, outerThickness);
			// Rectangle is a struct, so Inflate on this copy leaves outerRect unchanged. A
			// negative Inflate moves each side inward by outerThickness.
			Rectangle innerRect = outerRect;
			innerRect.Inflate(-outerThickness, -outerThickness);
			PlotFrame.DrawTopLeftEdge(graphics, innerTopLeftPen, innerRect, innerThickness);
			PlotFrame.DrawBottomRightEdge(graphics, innerBottomRightPen, innerRect, innerThickness);
			// The bitmap is clipped to innerRect, which still includes the inner band, and it is
			// drawn after that band.
			DrawBackground(graphics, innerRect);
		}

		internal Rectangle GetRectangle()
		{
			return new Rectangle(left, top, GetWidth(), GetHeight());
		}

		internal int GetBottom()
		{
			return bottom;
		}

		internal int GetRight()
		{
			return right;
		}

		internal int GetLeft()
		{
			return left;
		}

		internal int GetTop()
		{
			return top;
		}

		/// <summary>
		/// Uses Border.ComputeWidth for the inset rather than ComputeBorderThickness. Inflate moves
		/// the origin by the border width on each side.
		/// </summary>
		internal Rectangle InsetByBorder(Rectangle rect)
		{
			Rectangle result = rect;
			if (BorderElement.Type != DynaPlot.BorderType.None)
			{
				int borderWidth = BorderElement.ComputeWidth(rect, borderScale);
				result.Inflate(-borderWidth, -borderWidth);
				// A rectangle 10 wide with a border of 6 shrinks to width -2. That width is raised
				// to 0 while the shifted top-left corner is kept.
				if (result.Width < 0 || result.Height < 0)
				{
					int resultLeft = result.Left;
					int resultTop  = result.Top;
					int minimum    = 0;
					result = new Rectangle(resultLeft, resultTop, DrawingUtils.maxint(minimum, result.Width), DrawingUtils.maxint(0, result.Height));
				}
			}
			return result;
		}

		/// <summary>
		/// Runs each axis in turn: the mode switch sets its two edges, and then clamps at the end
		/// correct inverted or out-of-bounds spans. Percent offsets use integer division, so
		/// fractions are truncated.
		/// </summary>
		internal void Recalculate()
		{
			Rectangle rectangle = BoundsRect;
			int       width  = rectangle.Width;
			int       height = rectangle.Height;

			int boundsLeft   = rectangle.X;
			int boundsRight  = rectangle.X + rectangle.Width;
			int boundsTop    = rectangle.Y;
			int boundsBottom = rectangle.Y + rectangle.Height;

			// Example: bounds X=100 with width 400, LLRR, 10 PIXEL and 5 PERCENT. This gives left
			// = 110 and right = 500 - 20 = 480.
			switch (horizontalMode)
			{
			case AnchorMode.LLRL:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					left = boundsLeft + horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					left = boundsLeft + width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					right = boundsLeft + horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					right = boundsLeft + width * horizontalSecondValue / 100;
					break;
				}
				break;
			case AnchorMode.LLRR:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					left = boundsLeft + horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					left = boundsLeft + width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					right = boundsRight - horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					right = boundsRight - width * horizontalSecondValue / 100;
					break;
				}
				break;
			case AnchorMode.LRRR:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					left = boundsRight - horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					left = boundsRight - width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					right = boundsRight - horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					right = boundsRight - width * horizontalSecondValue / 100;
					break;
				}
				break;
			case AnchorMode.LRRL:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					left = boundsRight - horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					left = boundsRight - width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					right = boundsLeft + horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					right = boundsLeft + width * horizontalSecondValue / 100;
					break;
				}
				break;
			// The second value is a width measured from the new left edge, and it is then capped
			// at maxWidth when a cap is set.
			case AnchorMode.LLW:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					left = boundsLeft + horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					left = boundsLeft + width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					right = left + horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					right = left + width * horizontalSecondValue / 100;
					break;
				}
				if (maxWidth >= 0 && GetWidth() > maxWidth)
				{
					right = left + maxWidth;
				}
				break;
			case AnchorMode.LRW:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					left = boundsRight - horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					left = boundsRight - width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					right = left + horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					right = left + width * horizontalSecondValue / 100;
					break;
				}
				if (maxWidth >= 0 && GetWidth() > maxWidth)
				{
					right = left + maxWidth;
				}
				break;
			// The right edge is fixed first and the width is laid out leftward from it, so a
			// maxWidth cap moves the left edge, not the right.
			case AnchorMode.RRW:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					right = boundsRight - horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					right = boundsRight - width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					left = right - horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					left = right - width * horizontalSecondValue / 100;
					break;
				}
				if (maxWidth >= 0 && GetWidth() > maxWidth)
				{
					left = right - maxWidth;
				}
				break;
			case AnchorMode.RLW:
				switch (horizontalFirstUnit)
				{
				case SizeUnit.PIXEL:
					right = boundsLeft + horizontalFirstValue;
					break;
				case SizeUnit.PERCENT:
					right = boundsLeft + width * horizontalFirstValue / 100;
					break;
				}
				switch (horizontalSecondUnit)
				{
				case SizeUnit.PIXEL:
					left = right - horizontalSecondValue;
					break;
				case SizeUnit.PERCENT:
					left = right - width * horizontalSecondValue / 100;
					break;
				}
				if (maxWidth >= 0 && GetWidth() > maxWidth)
				{
					left = right - maxWidth;
				}
				break;
			}

			// Same mode meanings as the horizontal switch, with top in place of left and bottom in
			// place of right.
			switch (verticalMode)
			{
			case AnchorMode.LLRL:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					top = boundsTop + verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					top = boundsTop + height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					bottom = boundsTop + verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					bottom = boundsTop + height * verticalSecondValue / 100;
					break;
				}
				break;
			case AnchorMode.LLRR:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					top = boundsTop + verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					top = boundsTop + height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					bottom = boundsBottom - verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					bottom = boundsBottom - height * verticalSecondValue / 100;
					break;
				}
				break;
			case AnchorMode.LRRR:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					top = boundsBottom - verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					top = boundsBottom - height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					bottom = boundsBottom - verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					bottom = boundsBottom - height * verticalSecondValue / 100;
					break;
				}
				break;
			case AnchorMode.LRRL:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					top = boundsBottom - verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					top = boundsBottom - height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					bottom = boundsTop + verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					bottom = boundsTop + height * verticalSecondValue / 100;
					break;
				}
				break;
			case AnchorMode.LLW:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					top = boundsTop + verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					top = boundsTop + height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					bottom = top + verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					bottom = top + height * verticalSecondValue / 100;
					break;
				}
				if (maxHeight >= 0 && GetHeight() > maxHeight)
				{
					bottom = top + maxHeight;
				}
				break;
			case AnchorMode.LRW:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					top = boundsBottom - verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					top = boundsBottom - height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					bottom = top + verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					bottom = top + height * verticalSecondValue / 100;
					break;
				}
				if (maxHeight >= 0 && GetHeight() > maxHeight)
				{
					bottom = top + maxHeight;
				}
				break;
			case AnchorMode.RRW:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					bottom = boundsBottom - verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					bottom = boundsBottom - height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					top = bottom - verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					top = bottom - height * verticalSecondValue / 100;
					break;
				}
				if (maxHeight >= 0 && GetHeight() > maxHeight)
				{
					top = bottom - maxHeight;
				}
				break;
			case AnchorMode.RLW:
				switch (verticalFirstUnit)
				{
				case SizeUnit.PIXEL:
					bottom = boundsTop + verticalFirstValue;
					break;
				case SizeUnit.PERCENT:
					bottom = boundsTop + height * verticalFirstValue / 100;
					break;
				}
				switch (verticalSecondUnit)
				{
				case SizeUnit.PIXEL:
					top = bottom - verticalSecondValue;
					break;
				case SizeUnit.PERCENT:
					top = bottom - height * verticalSecondValue / 100;
					break;
				}
				if (maxHeight >= 0 && GetHeight() > maxHeight)
				{
					top = bottom - maxHeight;
				}
				break;
			}

			// Inverted spans collapse to zero size first, and then each edge is clipped to the
			// bounds.
			if (right < left)
			{
				right = left;
			}
			if (bottom < top)
			{
				bottom = top;
			}
			if (bottom > boundsBottom)
			{
				bottom = boundsBottom;
			}
			if (right > boundsRight)
			{
				right = boundsRight;
			}
			if (left < boundsLeft)
			{
				left = boundsLeft;
			}
			if (top < boundsTop)
			{
				top = boundsTop;
			}
		}

		/// <summary>
		/// Draws the background bitmap, if one is loaded, inside rect and restores the caller's
		/// clip afterward.
		/// </summary>
		private void DrawBackground(System.Drawing.Graphics graphics, Rectangle rect)
		{
			if (BackgroundElement.GetLoadedBitmap() == null)
			{
				return;
			}
			Size size = BackgroundElement.GetLoadedBitmap().Size;
			// The current clip is saved so it can be restored after the bitmap is confined to
			// rect.
			Region clip = graphics.Clip;
			graphics.Clip = new Region(rect);
			if (!BackgroundElement.StretchBitmap)
			{
				// The extra row and column cover any partial tile. A 250-pixel-wide rect with a
				// 100-pixel bitmap needs 3 columns, and the clip cuts the third tile to 50 pixels.
				int columns = rect.Width / size.Width + 1;
				int rows    = rect.Height / size.Height + 1;
				for (int i = 0; i < rows; i++)
				{
					for (int j = 0; j < columns; j++)
					{
						// Tiles are drawn at the bitmap's own size, starting at rect's top-left
						// corner.
						graphics.DrawImageUnscaled(BackgroundElement.GetLoadedBitmap(), rect.Left + j * size.Width, rect.Top + i * size.Height);
					}
				}
			}
			else
			{
				// Scales the entire bitmap to fill rect, ignoring its aspect ratio.
				graphics.DrawImage(BackgroundElement.GetLoadedBitmap(), rect, 0, 0, size.Width, size.Height, GraphicsUnit.Pixel);
			}
			// Restores the saved clip so later drawing on the same Graphics is not confined to
			// this cell.
			graphics.Clip = clip;
		}
	}
}
