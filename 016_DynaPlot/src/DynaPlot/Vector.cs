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
		}
	}
