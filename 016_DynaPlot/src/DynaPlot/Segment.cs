/*
 * Holds one segment's display settings for a curve: color, size, line style, transition control
 * and transition point. Every settable property calls the shared BoolChangedHandler with true
 * after storing its value, so the owner learns of each change. SaveStyle and RestoreStyle form a
 * pair. RestoreStyle puts back whatever SaveStyle last copied, or the default LineStyle if
 * SaveStyle was never called.
 */
using System.Drawing;

namespace DynaPlot
{
	public class Segment
	{
		private TransitionControl transitionControl;
		private double transitionPointX, transitionPointY;
		private int             size;
		private Color           color;
		private LineStyle       style;
		private LineStyle       savedStyle;
		private Curve           curve;

		private DynaPlot.CurveHandler                         curveHandler = null;
		private DynaPlot.BoolChangedHandler changedHandler = null;
		/// <summary>
		/// The constructor is internal, so segments come from SegmentCollection.Add. The setters
		/// call changedHandler without a null check, so a handler must be supplied here.
		/// </summary>
		internal Segment(DynaPlot.CurveHandler curveHandler, DynaPlot.BoolChangedHandler changedHandler, Curve curve, Color color, int size, TransitionControl transitionControl, double x, double y)
		{
			this.curveHandler = curveHandler;
			this.changedHandler = changedHandler;
			this.curve = curve;
			this.size = size;
			this.color = color;
			this.transitionControl = transitionControl;
			transitionPointX = x;
			transitionPointY = y;
		}

		public int Size 
		{ 
			get { return size; }
		}

		public TransitionControl TransitionControl
		{ 
			get {return transitionControl; } 
			set
			{
				transitionControl = value;
				changedHandler.Invoke(true);
			}
		}

		public double TransitionPointX
		{ 
			get { return transitionPointX; } 
			set 
			{
				transitionPointX = value;
				changedHandler.Invoke(true);
			}
		}

		public double TransitionPointY
		{ 
			get { return transitionPointY; } 
			set
			{
				transitionPointY = value;
				changedHandler.Invoke(true);
			}
		}

		public Color Color
		{
			get {return color;}
			set 
			{
				color = value;
				changedHandler.Invoke(true);
			}
		}

		public LineStyle Style
		{
			get {return style;}
			set 
			{
				style = value;
				changedHandler.Invoke(true);
			}
		}

		/// <summary>
		/// Only copies the style and sends no notification, because nothing drawn has changed yet.
		/// </summary>
		internal void SaveStyle()
		{
			savedStyle = style;
		}

		internal void  RestoreStyle()
		{
			style = savedStyle;
			changedHandler.Invoke(true);
		}
	}
}
