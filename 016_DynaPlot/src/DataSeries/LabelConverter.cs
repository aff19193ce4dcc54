/*
 * Converts DynaPlot.Label values to and from a five-field text separated by ';' (text, position,
 * gridline, tick mark, priority), and to an InstanceDescriptor for designer code. When the
 * TextShifter format is empty, ConvertFrom reads what ConvertTo writes. Both use
 * DrawingUtils.InvariantNumberFormat for the position, so the round trip does not depend on the
 * current culture. Other types go to the TypeConverter base.
 */
namespace DataSeries
{
	using System;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Globalization;
	internal class LabelConverter:TypeConverter
	{
		/// <summary>
		/// String needs no case here because the base TypeConverter already accepts it as a target.
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{if(destinationType==typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
			{return true;}
			return base.CanConvertTo(context,destinationType);
		}
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{if(sourceType==typeof(string))
			{return true;}
			return base.CanConvertFrom(context,sourceType);
		}
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{if(value is string)
			{try        
				{var text=(string)value;
				// At least five parts are needed. With fewer, an index throws, and the catch below
				// turns that into ArgumentException. Parts past the fifth are ignored.
				var parts=text.Split(';');
				DynaPlot.GridLine gridLine=DynaPlot.GridLine.None;
				if(parts[2]==DynaPlot.Text.TextShifter.ShiftCharacters("",1184123973))
					{gridLine=DynaPlot.GridLine.Major;}
				else if(parts[2]==DynaPlot.Text.TextShifter.ShiftCharacters("",1478340079))
					{gridLine=DynaPlot.GridLine.Minor;}
				DynaPlot.TickMark tickMark=DynaPlot.TickMark.None;
				if(parts[3]==DynaPlot.Text.TextShifter.ShiftCharacters("",1941369188))
					{tickMark=DynaPlot.TickMark.Short;}
				if(parts[3]==DynaPlot.Text.TextShifter.ShiftCharacters("",522576319))
					{tickMark=DynaPlot.TickMark.Medium;}
				if(parts[3]==DynaPlot.Text.TextShifter.ShiftCharacters("",1658157724))
					{tickMark=DynaPlot.TickMark.Long;}
				// The enum-name checks come after the TextShifter matches, so they override them.
				// For example, "Peak;2.5;Major;Short;True" gives Label("Peak", 2.5,
				// GridLine.Major, TickMark.Short, true).
				if(Enum.IsDefined(typeof(DynaPlot.GridLine),parts[2]))
					{gridLine=(DynaPlot.GridLine)Enum.Parse(typeof(DynaPlot.GridLine),parts[2]);}
				if(Enum.IsDefined(typeof(DynaPlot.TickMark),parts[3]))
					{tickMark=(DynaPlot.TickMark)Enum.Parse(typeof(DynaPlot.TickMark),parts[3]);}
				// Only the text is trimmed. The position and priority go straight to Convert, and
				// any throw there ends in the exception below.
				var labelText=parts[0].Trim();
				var position=parts[1];
				return new DynaPlot.Label(labelText,Convert.ToDouble(position,DrawingUtils.InvariantNumberFormat),gridLine,tickMark,Convert.ToBoolean(parts[4]));
				}
				catch
				{}
				// Reached only when parsing threw, so every parse failure surfaces as this one
				// exception type.
				throw new System.ArgumentException(DynaPlot.Text.TextShifter.ShiftCharacters("",1404645984));}
			return base.ConvertFrom(context,culture,value);
		}
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if(value is DynaPlot.Label)
			{
				if(destinationType==typeof(string))
				{
					var label=(DynaPlot.Label)value;
					// A non-empty format is filled through placeholders 0 to 4 with the fields
					// below.
					var format=DynaPlot.Text.TextShifter.ShiftCharacters("",287777251);
					var fields=new object[]{label.Text,label.Position.ToString(DrawingUtils.InvariantNumberFormat),label.Gridline.ToString(),label.TickMark.ToString(),label.Priority.ToString()};
					// the fields in the order ConvertFrom splits them at ';' when the format is empty
					return format.Length>0?string.Format(DrawingUtils.InvariantNumberFormat,format,fields):string.Join(";",fields);}
				if(destinationType==typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
				{var label=(DynaPlot.Label)value;
					var arguments=new object[5];
					var argumentTypes=new Type[5];
					argumentTypes[0]=typeof(string);
					arguments[0]=label.Text;
					argumentTypes[1]=typeof(double);
					arguments[1]=label.Position;
					argumentTypes[2]=typeof(DynaPlot.GridLine);
					arguments[2]=label.Gridline;
					argumentTypes[3]=typeof(DynaPlot.TickMark);
					arguments[3]=label.TickMark;
					argumentTypes[4]=typeof(bool);
					arguments[4]=label.Priority;
					// Finds the (string, double, GridLine, TickMark, bool) constructor, public or
					// not, so designer code rebuilds the label with one constructor call.
					var constructor=typeof(DynaPlot.Label).GetConstructor(System.Reflection.BindingFlags.Instance|System.Reflection.BindingFlags.Public|System.Reflection.BindingFlags.NonPublic,null,argumentTypes,null);
					var labelConstructor=constructor;
					return new System.ComponentModel.Design.Serialization.InstanceDescriptor(labelConstructor,arguments);
				}
			}
			return base.ConvertTo(context,culture,value,destinationType);
		}
		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			// Returning false reports that a Label cannot be created through CreateInstance from a
			// set of property values.
			return false;
		}
	}
}
