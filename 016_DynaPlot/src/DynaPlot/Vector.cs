using System;

namespace DynaPlot
	{
	/// <summary>
	/// Every setter notifies the plot with false; only the constructor sets values without
	/// notifying.
	/// </summary>
	public class Vector
		{
		private double XX = 0;
		private double YY = 0;
		private VectorDirection Dir;
		private bool bShowTangent = false;
		private DynaPlot.BoolChangedHandler dynaplot = null;

		public double X
			{
			get {return XX;}
			set 
				{ 
				XX=value;
				dynaplot.Invoke(false);
				}
			}

		public double Y
			{
			get {return YY;}
			set 
				{
				YY=value;
				dynaplot.Invoke(false);
				}
			}

		public double Length
			{
			get { return Math.Sqrt(XX*XX + YY*YY);}
			set
				{
				// Keeps the current angle; for (3,4) setting Length 10 gives (6,8). From length 0
				// the angle is 0, so the result lies on +X.
				double dAngle = Angle;
				XX = value*Math.Cos(dAngle);
				YY = value*Math.Sin(dAngle);
				dynaplot.Invoke(false);
				}
			}

		public double Angle
			{
			get { return Math.Atan2(YY, XX);}
			set 
				{
				// Keeps the length; for (0,2) setting Angle 0 gives (2,0).
				double dLength = Length;
				XX = dLength*Math.Cos(value);
				YY = dLength*Math.Sin(value);
				dynaplot.Invoke(false);
				}
			}

		public VectorDirection Direction
			{
			get { return Dir;}
			set { Dir = value;
				dynaplot.Invoke(false);}
			}

		public bool Tangent
			{
			get { return bShowTangent;}
			set { bShowTangent = value;
				dynaplot.Invoke(false);}
			}

		internal Vector(double X, double Y, VectorDirection dir, DynaPlot.BoolChangedHandler dp)
			{
			this.XX = X;
			this.YY = Y;
			this.Dir = dir;
			dynaplot = dp;
			}

		/// <summary>
		/// Draws the vector from the marker's point (x, y) towards the pixel (tipX, tipY) that the
		/// plot computed for the marker position plus X and Y. Tangent turns the line a quarter turn
		/// about the marker's point; Out puts the arrow head at the far end, In at the marker's
		/// point, None draws the line alone.
		/// </summary>
		internal void Draw(System.Drawing.Graphics g, System.Drawing.Pen pen, int x, int y, int tipX, int tipY)
			{
			int dx = tipX - x;
			int dy = tipY - y;
			if (bShowTangent)
				{
				int turned = dx;
				dx = dy;
				dy = -turned;
				}
			System.Drawing.Point origin = new System.Drawing.Point(x, y);
			System.Drawing.Point end = new System.Drawing.Point(x + dx, y + dy);
			g.DrawLine(pen, origin, end);
			if (Dir == VectorDirection.Out)
				DrawHead(g, pen, origin, end);
			else if (Dir == VectorDirection.In)
				DrawHead(g, pen, end, origin);
			}

		/// <summary>
		/// Two strokes at the point 'to', each a third of the line long and 25 degrees off it.
		/// </summary>
		private static void DrawHead(System.Drawing.Graphics g, System.Drawing.Pen pen, System.Drawing.Point from, System.Drawing.Point to)
			{
			double back = Math.Atan2(from.Y - to.Y, from.X - to.X);
			double size = Math.Sqrt((double)(to.X - from.X) * (to.X - from.X) + (double)(to.Y - from.Y) * (to.Y - from.Y)) / 3;
			for (int side = -1; side <= 1; side += 2)
				{
				double a = back + side * 25 * Math.PI / 180;
				g.DrawLine(pen, to, new System.Drawing.Point(to.X + (int)Math.Round(size * Math.Cos(a)), to.Y + (int)Math.Round(size * Math.Sin(a))));
				}
			}
		}
	}
