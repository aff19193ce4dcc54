/*
 * Converts between a PenStyle and a semicolon-separated string of red, green, blue, line-style
 * name and width, which serves as the property's text. ConvertTo formats through FormatPenStyle,
 * and ConvertFrom parses through ParsePenStyle. Both use invariant-culture numbers, so the text is
 * the same on every locale. Alpha is never written, so a round trip always yields an opaque color.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Drawing.Design;

namespace DataSeries
{
	internal class PenStyleConverter : System.ComponentModel.TypeConverter
	{
		/// <summary>
		/// Example: color (128,0,0), style Solid and width 2 format as 128;0;0;Solid;2.
		/// </summary>
		private string FormatPenStyle(Color color,DynaPlot.LineStyle style,int width)
		{
      // gets the text for the property combo
      return color.R.ToString(System.Globalization.CultureInfo.InvariantCulture.NumberFormat)+";"
        +color.G.ToString(System.Globalization.CultureInfo.InvariantCulture.NumberFormat)+";"
        +color.B.ToString(System.Globalization.CultureInfo.InvariantCulture.NumberFormat)+";"
        +style.ToString()+";"
        +width.ToString(System.Globalization.CultureInfo.InvariantCulture.NumberFormat);
    }

    private DynaPlot.LineStyle ParseLineStyle(string text)
    {
      // Only values from Solid through Dash5 are compared by name, and an unmatched name falls
      // back to Solid rather than failing.
      for( DynaPlot.LineStyle style=DynaPlot.LineStyle.Solid;style<=DynaPlot.LineStyle.Dash5;style++ )
      {
        if( text==style.ToString() )
          return style;
      }
      return DynaPlot.LineStyle.Solid;
    }
    
    private void ParsePenStyle(string text,out Color color,out DynaPlot.LineStyle style,out int width)
		{
      // converts the propertycombos text to the propertyvalue.
      string[] parts = text.Split(new char[]{';'});

      // Fewer than five parts throws IndexOutOfRangeException, and non-numeric parts throw
      // FormatException. A component above 255 makes Color.FromArgb throw ArgumentException.
      int red = int.Parse(parts[0],System.Globalization.CultureInfo.InvariantCulture.NumberFormat);
      int green = int.Parse(parts[1],System.Globalization.CultureInfo.InvariantCulture.NumberFormat);
      int blue = int.Parse(parts[2],System.Globalization.CultureInfo.InvariantCulture.NumberFormat);
      color = Color.FromArgb(red,green,blue);
      style = ParseLineStyle(parts[3]);
      width = int.Parse(parts[4],System.Globalization.CultureInfo.InvariantCulture.NumberFormat);
    }

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			// Reporting InstanceDescriptor as a target tells the designer serializer it may ask
			// for one, but ConvertTo passes that request on to the base class.
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo(context, destinationType);
		}

		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{ 
			if (sourceType == typeof(string)) 
					return true;
      else
				return base.CanConvertFrom(context, sourceType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string) 
			{
				try 
				{
          string text = (string) value;
          
          DynaPlot.LineStyle style=DynaPlot.LineStyle.Solid;
          int width=1;
          Color color = Color.White;
          ParsePenStyle(text,out color,out style,out width);
          return new DynaPlot.PenStyle(color,style,width,null); 
				}
				catch{};
				throw new ArgumentException("Can not convert '" + (string)value + "' to type ColorObject");
			}
			
			return base.ConvertFrom(context, culture, value);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (value is DynaPlot.PenStyle && destinationType == typeof(string))
			{
				DynaPlot.PenStyle pen = (DynaPlot.PenStyle) value;
				return FormatPenStyle(pen.Color, pen.Style, pen.Width);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// Returning false stops the property grid from rebuilding the value out of its child
		/// property values.
		/// </summary>
		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			return false;
		}
	}
}
