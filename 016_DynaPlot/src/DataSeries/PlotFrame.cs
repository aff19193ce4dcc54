/*
 * Paints a plot area: it clears it to the background colour, draws a two-part bevelled border and
 * can draw a background bitmap inside that border. The border type and colour come from Border,
 * with separate settings used when highlighted is true. The border colour is scaled up to full
 * brightness and then shaded into four tones; the border type picks which tone goes on the
 * top-left and bottom-right edges of the outer and inner halves. GetInnerRectangle gives the area
 * inside the border, and the bitmap is clipped to it.
 */
namespace DataSeries {
	using System;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using DynaPlot;

	/// <summary>
	/// Paints a border and background for a plot area.
	/// </summary>
	internal partial class PlotFrame {
		Border border;
		Background background;

		/// <summary>
		/// Passed to Border.ComputeWidth wherever a border width is computed.
		/// </summary>
		double scale = 1;

		public PlotFrame(global::DynaPlot.DynaPlot.BoolChangedHandler changedHandler) {
			border = new Border(changedHandler);
			background = new Background(changedHandler);
		} // PlotFrame

		public Border Border { get { return border; } }
		public Background Background { get { return background; } }

		private Color GetBorderColor(bool highlighted) {
			if (highlighted) return border.ColorHighlight;
			return border.Color;
		} // GetBorderColor

		private BorderType GetBorderType(bool highlighted) {
			if (highlighted) return border.TypeHighlight;
			return border.Type;
		} // GetBorderType

		public void Paint(Graphics graphics, Rectangle bounds, bool borderOnly, bool highlighted) {
			// With borderOnly set and no border to draw, nothing is painted at all.
			if ((borderOnly) && (GetBorderType(highlighted) == BorderType.None)) return;

			double darkestFactor = 0.25;
			double darkFactor = 0.5;
			double lightFactor = 0.8;
			double lightestFactor = 1;
			bool useHighlight = highlighted;
			Color baseColor = GetBorderColor(useHighlight);
			int red = baseColor.R;
			int green = baseColor.G;
			int blue = baseColor.B;
			// Scales the colour so its largest component becomes 255, e.g. 100,50,0 becomes
			// 255,127,0; the divisor is at least 1, so black stays black without dividing by zero.
			int maxRedGreen = DrawingUtils.maxint(red, green);
			int maxComponent = DrawingUtils.maxint(maxRedGreen, blue);
			int divisor = DrawingUtils.maxint(1, maxComponent);
			double scaledRed = red * 255d / divisor;
			red = (int)scaledRed;
			double scaledGreen = green * 255d / divisor;
			green = (int)scaledGreen;
			double scaledBlue = blue * 255d / divisor;
			blue = (int)scaledBlue;
			// Each tone is a fixed fraction of the scaled colour, e.g. a component of 255 gives 63
			// for darkest, 127 for dark and 204 for light.
			Color darkestColor = Color.FromArgb((int)(red * darkestFactor), (int)(green * darkestFactor), (int)(blue * darkestFactor));
			Color darkColor = Color.FromArgb((int)(red * darkFactor), (int)(green * darkFactor), (int)(blue * darkFactor));
			Color lightColor = Color.FromArgb((int)(red * lightFactor), (int)(green * lightFactor), (int)(blue * lightFactor));
			// The lightest tone is clamped to 255 per component.
			Color lightestColor = Color.FromArgb(DrawingUtils.minint(255, (int)(red * lightestFactor)), DrawingUtils.minint(255, (int)(green * lightestFactor)), DrawingUtils.minint(255, (int)(blue * lightestFactor)));
			Pen darkestPen = new Pen(new SolidBrush(darkestColor), 1);
			Pen darkPen = new Pen(new SolidBrush(darkColor), 1);
			Pen lightPen = new Pen(new SolidBrush(lightColor), 1);
			Pen lightestPen = new Pen(new SolidBrush(lightestColor), 1);
			Pen outerTopLeftPen = null, outerBottomRightPen = null, innerTopLeftPen = null, innerBottomRightPen = null;

			// A rectangle with no width or height paints nothing, not even the background.
			if ((bounds.Width < 1) || (bounds.Height < 1)) return;

			// The width is split between the two halves, with the odd pixel going to the outer
			// half: 5 gives outer 3 and inner 2.
			int borderWidth = border.ComputeWidth(bounds, scale);
			int innerWidth = borderWidth / 2;
			int outerWidth = borderWidth - innerWidth;

			// Lighter top-left pens make the border look raised and darker ones make it look
			// sunken; etched types reverse the tones between the halves.
			switch (GetBorderType(highlighted)) {
			case BorderType.FrameIn:
				outerTopLeftPen = darkestPen;  outerBottomRightPen = lightestPen;  innerTopLeftPen = darkPen;  innerBottomRightPen = lightPen;
				break;
			case BorderType.Raised:
				outerTopLeftPen = lightPen;  outerBottomRightPen = darkPen;  innerTopLeftPen = lightPen;  innerBottomRightPen = darkPen;
				break;
			case BorderType.Plain:
				outerTopLeftPen = outerBottomRightPen = innerTopLeftPen = lightestPen;
				innerBottomRightPen = lightestPen;
				break;
			case BorderType.Sunken:
				outerTopLeftPen = darkPen;  outerBottomRightPen = lightPen;  innerTopLeftPen = darkPen;  innerBottomRightPen = lightPen;
				break;
			case BorderType.EtchedOut:
				outerTopLeftPen = lightPen;  outerBottomRightPen = darkPen;  innerTopLeftPen = darkPen;  innerBottomRightPen = lightPen;
				break;
			case BorderType.FrameOut:
				outerTopLeftPen = lightestPen;  outerBottomRightPen = darkestPen;  innerTopLeftPen = lightPen;  innerBottomRightPen = darkPen;
				break;
			case BorderType.EtchedIn:
				outerTopLeftPen = darkPen;  outerBottomRightPen = lightPen;  innerTopLeftPen = lightPen;  innerBottomRightPen = darkPen;
				break;
			case BorderType.None:
			default:
				outerTopLeftPen = outerBottomRightPen = innerTopLeftPen = innerBottomRightPen = null;
				break;
			} // switch

			// Graphics.Clear fills the whole drawing surface, not just the bounds.
			if (!borderOnly) graphics.Clear(background.Color);

			// The border is only drawn when the bounds can fit both sides of it plus at least one
			// pixel.
			if ((GetBorderType(highlighted) != BorderType.None) && (bounds.Width >= 2 * borderWidth + 1) && (bounds.Height > 2 * borderWidth + 1)) {
				// outer half of the border
				DrawTopLeftEdge(graphics, outerTopLeftPen, bounds, outerWidth);
				DrawBottomRightEdge(graphics, outerBottomRightPen, bounds, outerWidth);
				// inner half of the border
				Rectangle innerBounds = bounds;
				// The inner half starts where the outer half ends.
				innerBounds.Inflate(-outerWidth, -outerWidth);
				DrawTopLeftEdge(graphics, innerTopLeftPen, innerBounds, innerWidth);
				DrawBottomRightEdge(graphics, innerBottomRightPen, innerBounds, innerWidth);
			}

			// The bitmap is drawn after the border and clipped to the inner rectangle, so it never
			// covers the border.
			if (!borderOnly) PaintBackground(graphics, bounds, highlighted);
		} // Paint

		private void PaintBackground(Graphics graphics, Rectangle bounds, bool highlighted) {
			if (background.GetLoadedBitmap() != null) {
				// draw background bitmap
				Size bitmapSize = background.GetLoadedBitmap().Size;

				Rectangle inner = GetInnerRectangle(bounds, highlighted);
				// The previous clip is saved and put back after drawing, so later painting is not
				// limited to the inner rectangle.
				Region oldClip = graphics.Clip;
				graphics.Clip = new Region(inner);
				if (background.StretchBitmap) {
					graphics.DrawImage(background.GetLoadedBitmap(), inner, 0, 0, bitmapSize.Width, bitmapSize.Height, GraphicsUnit.Pixel);
				} else {
					int innerWidth = inner.Width;
					// One extra column and row covers a partial tile at the edge, e.g. width 100
					// with 30-pixel tiles gives 4 columns; the clip trims the overflow.
					int columns = innerWidth / bitmapSize.Width + 1;
					int innerHeight = inner.Height;
					int bitmapHeight = bitmapSize.Height;
					int rows = innerHeight / bitmapHeight + 1;
					for (int row=0; row < rows; row++) {
						for (int column=0; column < columns; column++) {
							graphics.DrawImageUnscaled(background.GetLoadedBitmap(), inner.Left + column * bitmapSize.Width, inner.Top + row * bitmapSize.Height);
						} // for column
					} // for row
				} // else
				graphics.Clip = oldClip;
			} // if background
		} // PaintBackground

		/// <summary>
		/// Uses the same width calculation as Paint, so the returned rectangle lines up with the
		/// drawn border; with no border the bounds are returned unchanged.
		/// </summary>
		internal Rectangle GetInnerRectangle(Rectangle bounds, bool highlighted) {
			Rectangle inner = bounds;
			if (GetBorderType(highlighted) == BorderType.None) return inner;

			int borderWidth = border.ComputeWidth(bounds, scale);
			inner.Inflate(-borderWidth, -borderWidth);
			return inner;
		} // GetInnerRectangle

		/// <summary>
		/// Sets both the normal and the highlighted appearance; Paint selects between them with its
		/// highlighted argument.
		/// </summary>
		internal void ConfigureBorder(int maxWidth, int sizingFactor, BorderType type, Color color, BorderType highlightType, Color highlightColor) {
			border.MaxWidth = maxWidth;
			border.SizingFactor = sizingFactor;
			border.Type = type;
			border.Color = color;
			border.ColorHighlight = highlightColor;
			border.TypeHighlight = highlightType;
		} // ConfigureBorder
	} // PlotFrame
} // DataSeries
