/*
 * Holds the style, rotation and placement of one rotatable text label and draws it with GDI+.
 * Property setters store the value, flag the cached font for rebuild when the glyphs change, and
 * notify the owner through the Redraw delegate. A render pass has to call four methods in order.
 * UpdateFont clamps the size and builds the font. BuildLayout measures the candidate strings and
 * rotates their box into a framing polygon. ComputeLocation turns the anchor into an offset, and
 * Draw renders the text. RecalcMyFont rebuilds the rotation state (cosine, sine and a 2×2 matrix)
 * from Orientation, and the measuring, layout and transform helpers all share it.
 */
using System.ComponentModel;
using System.Drawing.Drawing2D;
using System;
using System.Drawing;
using DataSeries;
using DynaPlot.Text;

namespace DynaPlot
{
	public partial class TextDescriptor
	{
		/// <summary>
		/// Box coordinates are multiplied by this before rotation in BuildLayout and divided back
		/// afterwards, so the per-point integer rounding in Transform costs at most a thousandth of
		/// a pixel. UpdateFont also divides by it, which makes SizingFactor a size per thousand
		/// units of intSize.
		/// </summary>
		private const int FontScale = 1000;

		#region  Public Constructors 

		/// <summary>
		/// Starts with the font flagged dirty and Orientation 0, but no Font object exists until
		/// UpdateFont runs, so measuring or drawing has to wait for that call.
		/// </summary>
		internal TextDescriptor(DynaPlot.BoolChangedHandler redraw)
		{
			Redraw = redraw;
			mstrFontName = "Microsoft Sans Serif";
			blnBold = true;
			msngMinFontSize = 10;
			msngMaxFontSize = 30;
			msngSizingFactor = 10;
			mblnBackgroundTransparent = true;
			mblnVisible = true;
			textColor = System.Drawing.Color.Black;
			mclrBackgroundColor = System.Drawing.Color.Black;
			blnFontDirty = true;
			RecalcMyFont();
		}

		/// <summary>
		/// Copies the user-facing settings and shares the same Redraw delegate. Cached layout
		/// results, Location, the frozen flag and the font object are not copied, so the copy needs
		/// its own UpdateFont and BuildLayout before drawing.
		/// </summary>
		internal TextDescriptor(TextDescriptor source)
		{
			Redraw = source.Redraw;
			mstrFontName = source.mstrFontName;
			blnBold = source.blnBold;
			msngMinFontSize = source.msngMinFontSize;
			msngMaxFontSize = source.msngMaxFontSize;
			msngSizingFactor = source.msngSizingFactor;
			mblnBackgroundTransparent = source.mblnBackgroundTransparent;
			mblnVisible = source.mblnVisible;
			textColor = source.textColor;
			mclrBackgroundColor = source.mclrBackgroundColor;
			msngOrientation = source.msngOrientation;
			mstrText = source.mstrText;
			mePosition = source.mePosition;
			blnFontDirty = true;
			RecalcMyFont();
		}

		#endregion 
		#region  Public Properties 

		/// <summary>
		/// Degrees, any integer, not normalised; the trig in RecalcMyFont treats 370 like 10. The
		/// setter rebuilds the rotation at once but does not flag the font, because rotation is
		/// applied by the Graphics transform at draw time.
		/// </summary>
		[System.ComponentModel.DefaultValue(0)]
		public int Orientation
		{
			get
			{
				return msngOrientation;
			}
			set
			{
				msngOrientation = value;
				RecalcMyFont();
				if (! (Redraw == null))
					Redraw(false);
			}
		}
		
		[System.ComponentModel.DefaultValue("Microsoft Sans Serif")]
		public string FontName
		{
			get
			{
				return mstrFontName;
			}
			set
			{
				// Only flags the font; the new face takes effect on the next UpdateFont.
				blnFontDirty = true;
				mstrFontName = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}
		
		[System.ComponentModel.DefaultValue(true)]
		public bool Bold
		{
			get
			{
				return blnBold;
			}
			set
			{
				blnFontDirty = true;
				blnBold = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}

		[System.ComponentModel.DefaultValue(10)]
		public int MinFontSize
		{
			get
			{
				return msngMinFontSize;
			}
			set
			{
				// Only negative values are rejected. Zero is allowed, and UpdateFont still keeps
				// the final size at least 1.
				blnFontDirty = true;
				if (value < 0)
				{
					throw (new Exception(ErrorCode.IllegalValue));
				}
				msngMinFontSize = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}
		
		[System.ComponentModel.DefaultValue(30)]
		public int MaxFontSize
		{
			get
			{
				return msngMaxFontSize;
			}
			set
			{
				blnFontDirty = true;
				if (value < 0)
				{
					throw (new Exception(ErrorCode.IllegalValue));
				}
				msngMaxFontSize = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}
		
		[System.ComponentModel.DefaultValue(10)]
		public int SizingFactor
		{
			get
			{
				return msngSizingFactor;
			}
			set
			{
				// Assigning the current value does nothing and requests no redraw. Otherwise the
				// value must lie in 0..250 inclusive.
				if (this.msngSizingFactor != value)
				{
					blnFontDirty = true;
					if (value < 0 || value > 250)
					{
						throw (new Exception(ErrorCode.IllegalValue));
					}
					msngSizingFactor = value;
					if (! (Redraw == null))
						Redraw(false);
				}
			}
		}
		
		public System.Drawing.Color TextColor
		{
			get
			{
				return textColor;
			}
			set
			{
				// A repeated color is ignored, so no redraw fires.
				if (textColor != value)
				{
					blnFontDirty = true;
					textColor = value;
					if (! (Redraw == null))
						Redraw(false);
				}
			}
		}
		
		private bool bgdefault()
		{
			return mclrBackgroundColor != System.Drawing.Color.Black;
		}

		private bool txdefault()
		{
			return textColor != System.Drawing.Color.Black;
		}
		
		public System.Drawing.Color BackgroundColor
		{
			get
			{
				return mclrBackgroundColor;
			}
			set
			{
				// Unlike TextColor, the redraw fires even when the color is unchanged; only the
				// dirty flag depends on a real change.
				if (mclrBackgroundColor != value)
				{
					blnFontDirty = true;
				}
				mclrBackgroundColor = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}

		[System.ComponentModel.DefaultValue(true)]
		public bool BackgroundTransparent
		{
			get
			{
				return mblnBackgroundTransparent;
			}
			
			set
			{
				blnFontDirty = true;
				mblnBackgroundTransparent = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}

		[System.ComponentModel.DefaultValue(true)]
		public bool Visible
		{
			get
			{
				return mblnVisible;
			}
			set
			{
				// Visibility doesn't touch the glyphs, so no font rebuild is flagged.
				mblnVisible = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}

		[System.ComponentModel.DefaultValue(null)]
		public string Text
		{
			get
			{
				return mstrText;
			}
			set
			{
				// While TextFrozen is set, assignments are dropped without error and no redraw is
				// requested.
				if (blnLocking)
				{
					return ;
				}
				mstrText = value;
				if (! (Redraw == null))
					Redraw(false);
			}
		}
		#endregion 
		#region  Internal Properties 
		
		/// <summary>
		/// Null until the first UpdateFont. A rebuild disposes the previous instance, so callers
		/// should not keep a reference across UpdateFont calls.
		/// </summary>
		internal System.Drawing.Font Font
		{
			get
			{
				return mobjFont;
			}
		}

		/// <summary>
		/// Offset from the caller's draw point to where the text's top-left is drawn.
		/// ComputeLocation overwrites it.
		/// </summary>
		internal System.Drawing.Point Location
		{
			get
			{
				return mptLocation;
			}
			set
			{
				mptLocation = value;
			}
		}

		internal bool TextFrozen
		{
			set
			{
				blnLocking = value;
			}
		}

		/// <summary>
		/// Set-only; ComputeLocation reads it to choose how the text sits against its reference
		/// point.
		/// </summary>
		internal TextAnchor Anchor
		{
			set
			{
				mePosition = value;
			}
		}
		#endregion 
		#region  Public Methods 
		
		/// <summary>
		/// Axis-aligned bounds of the rotated text box; valid only after BuildLayout.
		/// </summary>
		internal System.Drawing.Rectangle GetFramingRect()
		{
			return mrctFramingRect;
		}
		
		/// <summary>
		/// Size of the reference string measured in BuildLayout, not of the label text.
		/// </summary>
		internal System.Drawing.Size GetTextSize()
		{
			return mszSize;
		}
		
		/// <summary>
		/// Zero counts as positive. At 90 or 270 degrees Math.Cos may return a tiny nonzero value,
		/// so the branch follows the sign of that residue.
		/// </summary>
		internal bool IsCosPositive()
		{
			return mdblxmultiplier >= 0;
		}
		
		internal bool IsSinPositive()
		{
			return mdblymultiplier >= 0;
		}

		#endregion 
		#region  Constructors 

		#endregion 
		#region  Private and Friend Variables 
		
		/// <summary>
		/// Owner callback. Every setter except the internal ones calls it with false when it is not
		/// null, and copies share it.
		/// </summary>
		internal DynaPlot.BoolChangedHandler Redraw;
		private string mstrFontName;
		private int msngMaxFontSize;
		private int msngMinFontSize;
		private int msngSizingFactor;
		internal System.Drawing.Color textColor;
		private System.Drawing.Color mclrBackgroundColor;
		private bool mblnBackgroundTransparent;
		private bool mblnVisible;
		private bool blnBold;
		private int msngOrientation;
		private string mstrText;
		private TextAnchor mePosition;
		private System.Drawing.Size mszSize;
		private System.Drawing.Point mptLocation;
		/// <summary>
		/// Point size after clamping in the last UpdateFont; compared there to decide whether the
		/// font must be rebuilt.
		/// </summary>
		private int msngEffectiveFontSize;
		private double[,] mmatTransformationMatrix;
		/// <summary>
		/// mdblymultiplier holds the sine and mdblxmultiplier the cosine of Orientation;
		/// RecalcMyFont sets both together with the matrix.
		/// </summary>
		private double mdblymultiplier;
		private double mdblxmultiplier;
		/// <summary>
		/// Corners of the rotated text box relative to its pivot, filled by BuildLayout.
		/// ComputeLocation reads it without a null check, so BuildLayout must run first for the
		/// four side anchors.
		/// </summary>
		private LayoutBox mclsFramingPolygon;
		private System.Drawing.Rectangle mrctFramingRect;
		/// <summary>
		/// Largest width and largest height among the strings passed to BuildLayout, each taken on
		/// its own.
		/// </summary>
		private System.Drawing.Size szPotential;
		private bool blnLocking;
		/// <summary>
		/// Set by setters that change the glyphs; UpdateFont rebuilds the font only while it is set
		/// and then clears it.
		/// </summary>
		private bool blnFontDirty;
		
		private System.Drawing.Font mobjFont;
		#endregion 
		#region  Private and Friend Methods 
		
		/// <summary>
		/// None leaves the offset at zero, and CENTRAL centres the rotated box on the reference
		/// point. The other four place the box beside the point, depending on the quadrant of the
		/// angle.
		/// </summary>
		internal enum TextAnchor
		{
			None,
			Left,
			Above,
			Right,
			Below,
			CENTRAL
		}
		#endregion 

		#region  Internal Methods 
		
		/// <summary>
		/// Each side anchor branches on the signs of sine and cosine, because which polygon corner
		/// ends up outermost changes by quadrant. Example at Orientation 0 with a 100×20 box:
		/// TopLeft is (0,-10) and BottomLeft (0,10). Left then yields X 0 and Y -0/2 - 10 = -10,
		/// and Above yields X 0 and Y 20 + (-10 - 10) = 0.
		/// </summary>
		internal System.Drawing.Point ComputeLocation()
		{
			System.Drawing.Point ptCenter;
			TextAnchor posTextLoc = this.mePosition;

			switch (posTextLoc)
			{
				case TextAnchor.None:
					this.mptLocation.X = 0;
					this.mptLocation.Y = 0;
					break;
				case TextAnchor.Left:
					// Centres vertically: the negated midpoint of the left edge's Y values, minus
					// half the unrotated height. Integer division truncates toward zero.
					mptLocation.Y = -(mclsFramingPolygon.TopLeft.Y + mclsFramingPolygon.BottomLeft.Y) / 2 - szPotential.Height / 2;
					if (this.IsSinPositive())
					{
						if (this.IsCosPositive())
						{
							mptLocation.X = 0;
						}
						else
						{
							mptLocation.X = mclsFramingPolygon.TopLeft.X - mclsFramingPolygon.BottomLeft.X;
						}
					}
					else
					{
						if (this.IsCosPositive())
						{
							mptLocation.X = mrctFramingRect.Width + (mclsFramingPolygon.TopLeft.X - mclsFramingPolygon.BottomLeft.X);
						}
						else
						{
							mptLocation.X = mrctFramingRect.Width;
						}
					}
					break;
				case TextAnchor.Above:
					mptLocation.X = -(mclsFramingPolygon.TopLeft.X + mclsFramingPolygon.BottomLeft.X) / 2;
					if (this.IsCosPositive())
					{
						if (this.IsSinPositive())
						{
							mptLocation.Y = mrctFramingRect.Height + (mclsFramingPolygon.TopLeft.Y - mclsFramingPolygon.BottomLeft.Y);
						}
						else
						{
							mptLocation.Y = mrctFramingRect.Height;
						}
					}
					else
					{
						if (this.IsSinPositive())
						{
							mptLocation.Y = 0;
						}
						else
						{
							mptLocation.Y = mclsFramingPolygon.TopLeft.Y - mclsFramingPolygon.BottomLeft.Y;
						}
					}
					break;
				case TextAnchor.Right:
					mptLocation.Y = -(mclsFramingPolygon.TopLeft.Y + mclsFramingPolygon.BottomLeft.Y) / 2 - szPotential.Height / 2;
					if (this.IsSinPositive())
					{
						if (this.IsCosPositive())
						{
							mptLocation.X = 0;
						}
						else
						{
							mptLocation.X = mclsFramingPolygon.TopLeft.X - mclsFramingPolygon.BottomLeft.X;
						}
					}
					else
					{
						if (this.IsCosPositive())
						{
							mptLocation.X = mrctFramingRect.Width + (mclsFramingPolygon.TopLeft.X - mclsFramingPolygon.BottomLeft.X);
						}
						else
						{
							mptLocation.X = mrctFramingRect.Width;
						}
					}
					break;
				case TextAnchor.Below:
					mptLocation.X = -(mclsFramingPolygon.TopLeft.X + mclsFramingPolygon.BottomLeft.X) / 2;
					if (this.IsCosPositive())
					{
						if (this.IsSinPositive())
						{
							mptLocation.Y = mclsFramingPolygon.TopLeft.Y - mclsFramingPolygon.BottomLeft.Y;
						}
						else
						{
							mptLocation.Y = 0;
						}
					}
					else
					{
						if (this.IsSinPositive())
						{
							mptLocation.Y = -mrctFramingRect.Height;
						}
						else
						{
							mptLocation.Y = mclsFramingPolygon.TopLeft.Y - mclsFramingPolygon.BottomLeft.Y - mrctFramingRect.Height;
						}
					}
					break;
				case TextAnchor.CENTRAL:
					// Rotates the origin about the box centre, then shifts back by half the size.
					// At Orientation 0 a 100×20 box gives ptCenter (0,0) and a location of
					// (-50,-10).
					ptCenter = Transform(new System.Drawing.Point(0, 0), mmatTransformationMatrix, new System.Drawing.Point(szPotential.Width / 2, szPotential.Height / 2));
					mptLocation.X = ptCenter.X - szPotential.Width / 2;
					mptLocation.Y = ptCenter.Y - szPotential.Height / 2;
					break;
			}

			return mptLocation;
		}
		
		/// <summary>
		/// Rotates the origin about (0, -h/2), half the potential height above it. For h = 20 the
		/// result is (0,0) at 0 degrees and (10,-10) at 90 degrees.
		/// </summary>
		internal System.Drawing.Point GetTransformedCenter()
		{
			System.Drawing.Point ptOut;
			
			ptOut = Transform(new System.Drawing.Point(0, 0), mmatTransformationMatrix, new System.Drawing.Point(0, -szPotential.Height / 2));
			
			return ptOut;
		}
		
		/// <summary>
		/// Horizontal extent of the rotated text, |cos|·width + |sin|·height, truncated. Example: a
		/// 100×20 block at 30 degrees gives 86.6 + 10 = 96.
		/// </summary>
		internal int MeasureRotatedWidth(string strTemp, System.Drawing.Graphics objGraphics)
		{
			int intsize;
			System.Drawing.SizeF rctBoundary;
			
			rctBoundary = DrawingUtils.MeasureMultilineText(objGraphics, strTemp, mobjFont);
			intsize = (int)(rctBoundary.Width*Math.Abs(mdblxmultiplier) + rctBoundary.Height*Math.Abs(mdblymultiplier));
			
			return intsize;
		}
		
		/// <summary>
		/// Height of text after rotation, |sin|·width + |cos|·height: the extent along a vertical axis.
		/// </summary>
		internal int MeasureRotatedHeight(string strTemp, System.Drawing.Graphics objGraphics)
		{
			System.Drawing.SizeF rctBoundary = DrawingUtils.MeasureMultilineText(objGraphics, strTemp, mobjFont);
			return (int)(rctBoundary.Width*Math.Abs(mdblymultiplier) + rctBoundary.Height*Math.Abs(mdblxmultiplier));
		}
		
		/// <summary>
		/// Measures three candidate strings with the current font and keeps the per-axis maxima as
		/// szPotential. It then builds a box of that size with its left edge centred on the origin,
		/// rotates it about its top-left corner, and caches the corners and bounds. It measures
		/// with mobjFont, so UpdateFont must come first.
		/// </summary>
		internal LayoutBox BuildLayout(System.Drawing.Graphics objGraphics, string str45, string str135, string str00)
		{
			System.Drawing.SizeF szMax;
			System.Drawing.SizeF rctTemp;
			
			szMax = new System.Drawing.SizeF();
			
			string[] strTemp = new string[3];
			strTemp[0] = str45;
			strTemp[1] = str135;
			strTemp[2] = str00;
			
			for (int x = 0; x < 3; x++)
			{
				rctTemp = DrawingUtils.MeasureMultilineText(objGraphics, strTemp[x], mobjFont);
				
				// Width and height are maximised separately, so the result can pair one string's
				// width with another string's height.
				if (rctTemp.Width > szMax.Width)
				{
					szMax.Width = rctTemp.Width;
				}
				if (rctTemp.Height > szMax.Height)
				{
					szMax.Height = rctTemp.Height;
				}
			}

			szPotential.Width = (int)(szMax.Width);
			szPotential.Height = (int)(szMax.Height);
			
			// Measures a fixed reference string produced by TextShifter with single-line
			// MeasureString. The result feeds GetTextSize and GetTransformedOrigin, not the
			// framing box.
			szMax = objGraphics.MeasureString(TextShifter.ShiftCharacters("\uEF60", 892792593), mobjFont);
			mszSize.Width = (int)(szMax.Width);
			mszSize.Height = (int)(szMax.Height);
			
			// Example for a 100×20 box: the top is -10000, the scaled rectangle is 100000×20000,
			// and the pivot is (0,-10000). At 0 degrees dividing back gives TopLeft (0,-10) and
			// BottomRight (100,10), so the framing rect is X 0, Y -10, 100 wide by 20 high.
			int intTop = FontScale * (-szPotential.Height) / 2;
			Rectangle rctScaled = new Rectangle(0, intTop, FontScale * szPotential.Width, FontScale * szPotential.Height);
			
			mclsFramingPolygon = this.Transform(rctScaled, mmatTransformationMatrix, new System.Drawing.Point(rctScaled.Left, rctScaled.Top));
			// Integer division truncates each coordinate toward zero, so negative values move up
			// toward zero.
			mclsFramingPolygon.divideby(FontScale);

			mrctFramingRect = mclsFramingPolygon.FramingRect();
			return mclsFramingPolygon;
		}

		/// <summary>
		/// Builds the rotation for Orientation (degrees, counter-clockwise on screen):
		/// x' = x·cos + y·sin, y' = -x·sin + y·cos in screen coordinates (y down).
		/// </summary>
		internal void RecalcMyFont()
		{
			double angle = msngOrientation * Math.PI / 180.0;
			mdblxmultiplier = Math.Cos(angle);
			mdblymultiplier = Math.Sin(angle);
			// Row 0 gives x' and row 1 gives y'. At 90 degrees the matrix is about {{0,1},{-1,0}},
			// so (10,0) about the origin maps to (0,-10), which is upward on screen.
			mmatTransformationMatrix = new double[2, 2] { { mdblxmultiplier, mdblymultiplier }, { -mdblymultiplier, mdblxmultiplier } };
		}

		/// <summary>
		/// Rotates p about t with the matrix m.
		/// </summary>
		private Point Transform(Point p, double[,] m, Point t)
		{
			// Offsets are taken relative to t, rotated and rounded to the nearest integer, then t
			// is added back; t itself maps to itself.
			double dx = p.X - t.X;
			double dy = p.Y - t.Y;
			return new Point(t.X + (int)Math.Round(m[0, 0] * dx + m[0, 1] * dy), t.Y + (int)Math.Round(m[1, 0] * dx + m[1, 1] * dy));
		}

		/// <summary>
		/// Rotates each corner separately about ptTrans. The result is a general quadrilateral,
		/// which a Rectangle couldn't hold.
		/// </summary>
		private LayoutBox Transform(Rectangle rctIn, double[,] matTransform, Point ptTrans)
		{
			LayoutBox rect;
			rect = new LayoutBox();
			
			rect.TopLeft = Transform(new System.Drawing.Point(rctIn.Left, rctIn.Top), matTransform, ptTrans);
			rect.BottomLeft = Transform(new System.Drawing.Point(rctIn.Left, rctIn.Bottom), matTransform, ptTrans);
			rect.BottomRight = Transform(new System.Drawing.Point(rctIn.Right, rctIn.Bottom), matTransform, ptTrans);
			rect.TopRight = Transform(new System.Drawing.Point(rctIn.Right, rctIn.Top), matTransform, ptTrans);
			
			return rect;
		}
		
		internal void Draw(int x, int y, string strRotate, System.Drawing.Graphics objGraphics)
		{
			// SourceCopy makes the filled background replace destination pixels outright, while
			// SourceOver blends. The chosen mode stays set on the caller's Graphics after return.
			if (! this.mblnBackgroundTransparent)
			{
				System.Drawing.Graphics argobjGraphics = objGraphics;
				argobjGraphics.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceCopy;
			}
			else
			{
				System.Drawing.Graphics argobjGraphics1 = objGraphics;
				argobjGraphics1.CompositingMode = System.Drawing.Drawing2D.CompositingMode.SourceOver;
			}

			// Measured unrotated; the background fill uses this size because the Graphics
			// transform applies the rotation.
			System.Drawing.SizeF rctBoundary = DrawingUtils.MeasureMultilineText(objGraphics, strRotate, mobjFont);
			
			if (msngOrientation != 0)
			{
				System.Drawing.Drawing2D.Matrix objTransMatrix = new System.Drawing.Drawing2D.Matrix();

				// GDI+ turns positive angles clockwise in y-down coordinates, so the angle is
				// negated to match the counter-clockwise convention of RecalcMyFont. The pivot is
				// the draw point, so the text's top-left stays fixed.
				objTransMatrix.RotateAt(-msngOrientation, new System.Drawing.PointF((float)(x + mptLocation.X), (float)(y + mptLocation.Y)), System.Drawing.Drawing2D.MatrixOrder.Append);

				objGraphics.Transform = objTransMatrix;
				if (! mblnBackgroundTransparent)
				{
					System.Drawing.Graphics argobjGraphics4 = objGraphics;
					argobjGraphics4.FillRectangle(new System.Drawing.SolidBrush(mclrBackgroundColor), (float)(x + mptLocation.X), (float)(y + mptLocation.Y), rctBoundary.Width, rctBoundary.Height);
				}
				System.Drawing.Graphics argobjGraphics5 = objGraphics;
				argobjGraphics5.DrawString(strRotate, mobjFont, new System.Drawing.SolidBrush(textColor), (float)(x + mptLocation.X), (float)(y + mptLocation.Y));
				// The caller's own transform was replaced by the assignment above and is not
				// restored; this leaves the identity.
				objTransMatrix.Reset();
				objGraphics.Transform = objTransMatrix;
			}
			else
			{
				if (! mblnBackgroundTransparent)
				{
					System.Drawing.Graphics argobjGraphics2 = objGraphics;
					argobjGraphics2.FillRectangle(new System.Drawing.SolidBrush(mclrBackgroundColor), (float)(x + mptLocation.X), (float)(y + mptLocation.Y), rctBoundary.Width, rctBoundary.Height);
				}
				System.Drawing.Graphics argobjGraphics3 = objGraphics;
				argobjGraphics3.DrawString(strRotate, mobjFont, new System.Drawing.SolidBrush(textColor), (float)(x + mptLocation.X), (float)(y + mptLocation.Y));
			}
		}
		#endregion 

		#region  Private Methods 
		
		/// <summary>
		/// Derives a point size, clamps it, and rebuilds mobjFont only if the size or a glyph
		/// setting changed. Example with MinFontSize 10 and MaxFontSize 30: intSize 2000, factor 10
		/// and scale 1 give 20000/1000 = 20. intSize 5000 gives 50, which is cut to 30.
		/// </summary>
		internal void UpdateFont(int intSize, double dblScale)
		{
			int intTemp;
			System.Drawing.FontStyle thestyle;
			
			// Multiplying before dividing keeps precision for small factors; the division
			// truncates, so 1999·10/1000 gives 19.
			intTemp = intSize * msngSizingFactor;
			intTemp /= FontScale;
			
			if (intTemp > msngMaxFontSize * dblScale)
			{
				intTemp = (int)(msngMaxFontSize * dblScale);
			}
			// The minimum is applied after the maximum, so it wins when MinFontSize exceeds
			// MaxFontSize. With min 40 and max 30 the size ends at 40.
			if (intTemp < msngMinFontSize * dblScale)
			{
				intTemp = (int)(msngMinFontSize * dblScale);
			}
			// Catches a zero result from a small intSize or zero bounds, since the Font
			// constructor needs a positive size.
			if (intTemp < 1)
			{
				intTemp = 1;
			}
			
			if (msngEffectiveFontSize != intTemp)
			{
				blnFontDirty = true;
			}
			msngEffectiveFontSize = intTemp;
			this.RecalcMyFont();
			
			// The old font is disposed before it is replaced. The first call finds it null and
			// only creates one.
			if (! (mobjFont == null) && blnFontDirty)
			{
				mobjFont.Dispose();
			}
			if (blnFontDirty)
			{
				// Bold selects FontStyle.Bold alone; otherwise the style is Regular.
				thestyle = System.Drawing.FontStyle.Regular;
				if (blnBold)
				{
					thestyle = System.Drawing.FontStyle.Bold;
				}
				mobjFont = new System.Drawing.Font(mstrFontName, (float)(msngEffectiveFontSize), thestyle);
			}
			blnFontDirty = false;
		}
		
		/// <summary>
		/// Rotates (0, H) about the origin, where H is the reference string height from
		/// BuildLayout. The result is (sin·H, cos·H) rounded, which is (0,H) at 0 degrees.
		/// </summary>
		internal Point GetTransformedOrigin()
		{
			Point ptOut;
			
			ptOut = Transform(new System.Drawing.Point(0, mszSize.Height), this.mmatTransformationMatrix, new System.Drawing.Point(0, 0));
			return ptOut;
		}
		#endregion 
		
		/// <summary>
		/// Four corner points of a possibly rotated rectangle, named for where they sat before
		/// rotation.
		/// </summary>
		internal class LayoutBox
		{
			internal System.Drawing.Point TopLeft;
			internal System.Drawing.Point BottomLeft;
			internal System.Drawing.Point BottomRight;
			internal System.Drawing.Point TopRight;
			
			/// <summary>
			/// Integer average of the four corners, truncated toward zero. Corners (0,-10), (0,10),
			/// (100,10) and (100,-10) give (50,0).
			/// </summary>
			internal System.Drawing.Point Centroid()
			{
				int x;
				int y;
				Point ptOut;
				
				x = (TopLeft.X + BottomLeft.X + BottomRight.X + TopRight.X);
				y = (TopLeft.Y + BottomLeft.Y + BottomRight.Y + TopRight.Y);
				ptOut = new System.Drawing.Point(x/4, y/4);
				return ptOut;
			}
			
			/// <summary>
			/// Smallest axis-aligned rectangle holding all four corners. The paired min and max
			/// calls reduce to the minimum and maximum over every X and every Y.
			/// </summary>
			public System.Drawing.Rectangle FramingRect()
			{
				System.Drawing.Rectangle rctOutput = new System.Drawing.Rectangle();
				
				int intLeft = DrawingUtils.minint(TopLeft.X, BottomLeft.X);
				int intRight = DrawingUtils.minint(BottomRight.X, TopRight.X);
				rctOutput.X = DrawingUtils.minint(intLeft, intRight);
				
				intLeft = DrawingUtils.maxint(TopLeft.X, BottomLeft.X);
				intRight = DrawingUtils.maxint(BottomRight.X, TopRight.X);
				rctOutput.Width = DrawingUtils.maxint(intLeft, intRight) - rctOutput.X;
				
				int intTop = DrawingUtils.minint(TopLeft.Y, BottomLeft.Y);
				int intBottom = DrawingUtils.minint(BottomRight.Y, TopRight.Y);
				rctOutput.Y = DrawingUtils.minint(intTop, intBottom);
				
				intTop = DrawingUtils.maxint(TopLeft.Y, BottomLeft.Y);
				intBottom = DrawingUtils.maxint(BottomRight.Y, TopRight.Y);
				rctOutput.Height = DrawingUtils.maxint(intTop, intBottom) - rctOutput.Y;
				
				return rctOutput;
			}
			
			/// <summary>
			/// Divides each coordinate with truncating integer division; a divisor of zero throws
			/// DivideByZeroException.
			/// </summary>
			public void divideby(int divisor)
			{
				TopLeft.X = TopLeft.X/divisor;
				TopRight.X = TopRight.X/divisor;
				TopLeft.Y = TopLeft.Y/divisor;
				BottomLeft.X = BottomLeft.X/divisor;
				
				TopRight.Y = TopRight.Y/divisor;
				BottomLeft.Y = BottomLeft.Y/divisor;
				
				BottomRight.X = BottomRight.X/divisor;
				BottomRight.Y = BottomRight.Y/divisor;
			}
		}
	}
}
