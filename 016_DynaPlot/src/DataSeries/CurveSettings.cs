/*
 * An immutable record of one curve's index, value range, color and line style. Only the
 * constructors set these fields, and they are read through getters. The parameterless constructor
 * leaves the index at -1 with black solid lines. The copy constructor duplicates another instance
 * field by field, and the three-argument form defaults to white solid lines.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using Microsoft.Win32;

namespace DataSeries
{
	internal class CurveSettings
	{
		private double minimum;
		private double maximum;
		private int index;
		private Color color;
		private DynaPlot.LineStyle style;

		internal CurveSettings()
		{
			minimum=0;
			maximum=0;
      index=-1;
			color=Color.Black;
      style=DynaPlot.LineStyle.Solid;
		}


		/// <summary>
		/// Passing null throws NullReferenceException, because the fields of other are read
		/// directly.
		/// </summary>
		internal CurveSettings(CurveSettings other)
		{
			minimum=other.minimum;
			maximum=other.maximum;
			index=other.index;
			color=other.color;
      style=other.style;
		}

		internal CurveSettings(int curveIndex,double minValue,double maxValue,Color curveColor,DynaPlot.LineStyle lineStyle)
		{
			minimum=minValue;
			maximum=maxValue;
			index=curveIndex;
			color=curveColor;
      style=lineStyle;
    }

		internal CurveSettings(int curveIndex,double minValue,double maxValue)
		{
			minimum=minValue;
			maximum=maxValue;
			index=curveIndex;
			color=Color.White;
      style=DynaPlot.LineStyle.Solid;
    }

		internal int Index
    {
      get
      {
        return this.index;
      }
    }

		internal double Minimum
    {
      get
      {
        return this.minimum;
      }
    }

		internal double Maximum
    {
      get
      {
        return this.maximum;
      }
    }

		internal Color Color
    {
      get
      {
        return this.color;
      }
    }

		internal DynaPlot.LineStyle Style
    {
      get
      {
        return this.style;
      }
    }
	}
}
