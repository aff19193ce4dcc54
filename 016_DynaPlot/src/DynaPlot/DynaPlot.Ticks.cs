using System;
using System.Collections;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DataSeries;
using DynaPlot.Text;

namespace DynaPlot
{
	public partial class DynaPlot : UserControl
	{
		/// <summary>
		/// Calculate ticks for linear case.
		/// </summary>
		/// <param name="adFrom">Axis start.</param>
		/// <param name="adTo">Axis end.</param>
		/// <param name="anLocationRangeFrom">Pixel start.</param>
		/// <param name="anLocationRangeTo">Pixel end.</param>
		/// <param name="anNewTicksToUse">Pixels per tick.</param>
		/// <param name="abStepAxis">Step axis or make ticks.</param>
		/// <param name="adTicks">Array to contain tick positions.</param>
		/// <returns>Number of ticks.</returns>
		private int GenerateTickValues(double adFrom, double adTo, int anLocationRangeFrom, int anLocationRangeTo, int anNewTicksToUse, bool abStepAxis, double[] adTicks)
		{
			// make sure number of ticks is between 1 and 10
			int lnTicks = (anLocationRangeTo-anLocationRangeFrom)/anNewTicksToUse;
			if (lnTicks > 10) {lnTicks = 10;}
			if (lnTicks < 1)  {lnTicks = 1;}

			// calc step based on axis dimensions / normalized number of ticks
			double ldRange = Math.Abs(adTo-adFrom);
			double ldStep = ldRange/lnTicks;
			if (ldStep <= 0)
			{
				ldStep = 1;
			}

			// round step to 1, 2 or 5 times a power of ten
			double ldLog = Math.Log10(ldStep);
			double ldPower = Math.Floor(ldLog);
			double ldFraction = ldLog - ldPower;
			if (ldFraction > Math.Log10(5))
			{
				ldPower = ldPower + 1;
				ldStep = 1;
			}
			else if (ldFraction > Math.Log10(2))
			{
				ldStep = 5;
			}
			else if (ldFraction > 0)
			{
				ldStep = 2;
			}
			else
			{
				ldStep = 1;
			}
			ldStep = ldStep * Math.Pow(10, ldPower);
			if (abStepAxis)
			{
				ldStep = -ldStep;
			}

			// first tick on a multiple of the step, not before the axis start
			double ldTick = Math.Floor(adFrom/ldStep)*ldStep;
			if (abStepAxis ? ldTick > adFrom : ldTick < adFrom)
			{
				ldTick += ldStep;
			}

			// store ticks
			lnTicks = (int)(ldRange/Math.Abs(ldStep) + 1);
			for (int i = 0; i < lnTicks; i++)
			{
				adTicks[i] = ldTick;
				ldTick += ldStep;
			}

			return lnTicks;
		}

		/// <summary>
		/// Move a time to the first day of a month.
		/// </summary>
		/// <param name="adTime">Time in days.</param>
		/// <param name="anMonths">Number of months to add.</param>
		/// <returns>Start of the resulting month in days.</returns>
		private static double AddMonths(double adTime, int anMonths)
		{
			DateTime ldDate = new DateTime((long)(adTime * OneDayTicks));
			int lnYear = ldDate.Year;
			int lnMonth = ldDate.Month + anMonths;

			while (lnMonth <= 0)
			{
				lnMonth = lnMonth + 12;
				lnYear = lnYear - 1;
			}
			while (lnMonth > 12)
			{
				lnMonth = lnMonth - 12;
				lnYear = lnYear + 1;
			}

			DateTime ldResult = new DateTime(lnYear, lnMonth, 1, 0, 0, 0);
			return ldResult.Ticks / OneDayTicks;
		}

		/// <summary>
		/// Move a time to the first day of a year.
		/// </summary>
		/// <param name="adTime">Time in days.</param>
		/// <param name="anYears">Number of years to add.</param>
		/// <returns>Start of the resulting year in days.</returns>
		private static double AddYears(double adTime, int anYears)
		{
			DateTime ldDate = new DateTime((long)(adTime * OneDayTicks));
			DateTime ldResult = new DateTime(ldDate.Year + anYears, 1, 1, 0, 0, 0);
			return ldResult.Ticks / OneDayTicks;
		}

		/// <summary>
		/// Calculate datetime ticks.
		/// </summary>
		/// <param name="adFrom">Axis start.</param>
		/// <param name="adTo">Axis end.</param>
		/// <param name="anLocationRangeFrom">Pixel start.</param>
		/// <param name="anLocationRangeTo">Pixel end.</param>
		/// <param name="anNewTicksToUse">Pixels per tick.</param>
		/// <param name="abStepAxis">Step axis or make ticks.</param>
		/// <param name="adTicks">Array to contain tick positions.</param>
		/// <returns>Number of ticks.</returns>
		private int GenerateDateTicks(double adFrom, double adTo, int anLocationRangeFrom, int anLocationRangeTo, int anNewTicksToUse, bool abStepAxis, double[] adTicks)
		{
			// ticks order is: years, months, days, hours, minutes, seconds
			double[] ldTimeInDays = new double [] {350d, 29d, 1d, 1d / 24, 1d / 1440, 1d / 86400};
			int lnTimeOrder, lnTicks, lnLoop;
			double ldUnit, ldFromUnits, ldToUnits, ldRange, ldStep, ldLog, ldPower, ldFraction, ldTick;

			// avoid negative time value
			if (adFrom < 0)
			{
				adFrom = 0;
			}
			if (adTo < 0)
			{
				adTo = 0;
			}
			if (adTo < adFrom)
			{
				double ldSwap = adFrom;
				adFrom = adTo;
				adTo = ldSwap;
			}

			// make sure number of ticks is between 1 and 10
			lnTicks = (anLocationRangeTo-anLocationRangeFrom)/anNewTicksToUse;
			if (lnTicks > 10)
			{
				lnTicks = 10;
			}
			if (lnTicks < 1)
			{
				lnTicks = 1;
			}

			// find the largest time unit that gives a step of at least one unit
			lnTimeOrder = 0;
			while (true)
			{
				ldUnit = ldTimeInDays[lnTimeOrder];
				ldFromUnits = adFrom / ldUnit;
				ldToUnits = adTo / ldUnit;
				ldRange = Math.Abs(ldToUnits - ldFromUnits);
				ldStep = ldRange / lnTicks;
				if (ldStep <= 0)
				{
					ldStep = 1;
				}
				ldLog = Math.Log10(ldStep);
				ldPower = Math.Floor(ldLog);
				if (ldPower < 0)
				{
					lnTimeOrder++;
					if (lnTimeOrder <= 5)
					{
						continue;
					}
				}
				break;
			}

			// round step to 1, 2, 5 or 6 times a power of ten
			ldFraction = ldLog - ldPower;
			if (ldFraction > Math.Log10(5))
			{
				ldPower = ldPower + 1;
				ldStep = 1;
			}
			else if (ldFraction > Math.Log10(2))
			{
				// hours step by 6, minutes and seconds by 60
				if (ldUnit == ldTimeInDays[3] ||
					((ldUnit == ldTimeInDays[4] || ldUnit == ldTimeInDays[5]) && ldPower == 1))
				{
					ldStep = 6;
				}
				else
				{
					ldStep = 5;
				}
			}
			else if (ldFraction > 0)
			{
				ldStep = 2;
			}
			else
			{
				ldStep = 1;
			}
			ldStep *= Math.Pow(10, ldPower);
			if (abStepAxis)
			{
				ldStep = -ldStep;
			}

			lnTicks = (int)(ldRange / Math.Abs(ldStep) + 1);
			ldTick = Math.Floor(ldFromUnits / ldStep) * ldStep;

			if (lnTimeOrder == 0)
			{
				// force ticks syncronized with start of year
				ldTick = AddYears(ldTick * ldUnit, 0);
				if (ldTick < adFrom)
				{
					ldTick = AddYears(ldTick, (int)ldStep);
				}
				for (lnLoop = 0; lnLoop < lnTicks && ldTick <= adTo; lnLoop++)
				{
					adTicks[lnLoop] = ldTick;
					ldTick = AddYears(ldTick, (int)ldStep);
				}
				return lnLoop;
			}

			if (lnTimeOrder == 1)
			{
				// force ticks syncronized with start of month
				if (ldStep >= 1 &&
					new DateTime((long)(ldFromUnits * ldUnit * OneDayTicks)).Year != new DateTime((long)(ldToUnits * ldUnit * OneDayTicks)).Year)
				{
					ldTick = AddYears(ldFromUnits * ldUnit, 1);
					while (ldTick > ldFromUnits * ldUnit)
					{
						ldTick = AddMonths(ldTick, -(int)ldStep);
					}
				}
				else
				{
					ldTick = AddMonths(ldTick * ldUnit, 0);
				}
				if (ldTick < adFrom)
				{
					ldTick = AddMonths(ldTick, (int)ldStep);
				}
				for (lnLoop = 0; lnLoop < lnTicks && ldTick <= adTo; lnLoop++)
				{
					adTicks[lnLoop] = ldTick;
					ldTick = AddMonths(ldTick, (int)ldStep);
				}
				return lnLoop;
			}

			if (ldStep >= 1 &&
				new DateTime((long)(ldFromUnits * ldUnit * OneDayTicks)).Month != new DateTime((long)(ldToUnits * ldUnit * OneDayTicks)).Month)
			{
				ldTick = AddMonths(adFrom, 1) / ldUnit;
				while (ldTick > ldFromUnits)
				{
					ldTick = ldTick - ldStep;
				}
			}
			if (ldTick < ldFromUnits)
			{
				ldTick = ldTick + ldStep;
			}

			// store ticks rounded to whole seconds
			for (lnLoop = 0; lnLoop < lnTicks && ldTick + lnLoop * ldStep <= ldToUnits; lnLoop++)
			{
				adTicks[lnLoop] = Math.Floor((ldTick + lnLoop * ldStep) * ldUnit / ldTimeInDays[5] + 0.5) * ldTimeInDays[5];
			}

			return lnLoop;
		}

		/// <summary>
		/// Gets axis format string.
		/// </summary>
		/// <param name="adFrom">Axis start.</param>
		/// <param name="adTo">Axis end.</param>
		/// <param name="abLog">Logarithmic axis.</param>
		/// <returns>Format string.</returns>
		private string FormatTickLabel(double adFrom, double adTo, bool abLog)
		{
			int i;
			double ldStepLog10;

			if (abLog && !(adTo / adFrom < 10))
			{
				double ld10Minus1MinusLog10 = Math.Floor(Math.Log10(adTo - adFrom) - 1);
				double ld1MinusLog10 = Math.Floor(Math.Log10(adFrom) - 1);

				if (ld1MinusLog10 < 0)
				{
					i = (int)(-ld1MinusLog10);
					if (ld10Minus1MinusLog10 < 0)
					{
						i = DrawingUtils.maxint(-(int)ld10Minus1MinusLog10, i);
					}
				}
				else
				{
					i = 0;
				}
				return "F" + i.ToString(DrawingUtils.InvariantNumberFormat);
			}

			double ldStep = Math.Abs(adTo - adFrom) / 10;
			if (ldStep > 0)
			{
				ldStepLog10 = Math.Floor(Math.Log10(ldStep));
			}
			else
			{
				ldStepLog10 = 0;
			}

			if (ldStepLog10 < 0)
			{
				i = (int)(-ldStepLog10);
			}
			else
			{
				i = 0;
			}
			return "F" + i.ToString(DrawingUtils.InvariantNumberFormat);
		}

		/// <summary>
		/// Gets axis format string for a given number of ticks.
		/// </summary>
		/// <param name="adFrom">Axis start.</param>
		/// <param name="adTo">Axis end.</param>
		/// <param name="abLog">Logarithmic axis.</param>
		/// <param name="anTicks">Number of ticks.</param>
		/// <returns>Format string.</returns>
		private string FormatTickLabelWithPrecision(double adFrom, double adTo, bool abLog, int anTicks)
		{
			int i, j;

			if (abLog && !(Math.Abs(adTo / adFrom) < 10))
			{
				double ld10Minus1MinusLog10 = Math.Floor(Math.Log10(adTo - adFrom) - 1);
				double ld1MinusLog10 = Math.Floor(Math.Log10(adFrom) - 1);
				j = (int)Math.Ceiling(Math.Log10(adTo));
				if (j < 1)
				{
					j = 1;
				}

				if (ld1MinusLog10 < 0)
				{
					i = (int)(-ld1MinusLog10);
					if (ld10Minus1MinusLog10 < 0)
					{
						i = DrawingUtils.maxint(-(int)ld10Minus1MinusLog10, i);
					}
				}
				else
				{
					i = 0;
				}

				if (i >= 7 || j >= 7)
				{
					return TextShifter.ShiftCharacters("", 1382700697);
				}
				return TextShifter.ShiftCharacters("", 1503650944) + i.ToString() + "1";
			}

			double ldDeltaMax = DrawingUtils.maxF(Math.Abs(adFrom), Math.Abs(adTo));
			int lnTicks = Math.Abs(anTicks);
			if (lnTicks <= 0)
			{
				lnTicks = 1;
			}
			double ldStep = Math.Abs(adTo - adFrom) / lnTicks;
			double ldStepLog10 = Math.Floor(Math.Log10(ldStep));

			// number of digits before the decimal point
			j = (int)Math.Ceiling(Math.Log10(ldDeltaMax));
			if (j < 1)
			{
				j = 1;
			}

			if (ldStepLog10 < 0)
			{
				i = (int)(-ldStepLog10);
			}
			else
			{
				i = 0;
			}

			// at most 15 significant digits
			if (i + j > 15)
			{
				i = 15 - j;
			}

			return "F" + i.ToString(DrawingUtils.InvariantNumberFormat);
		}

		/// <summary>
		/// Format a value of the x axis.
		/// </summary>
		/// <param name="val">The value to format.</param>
		/// <returns>The formatted value</returns>
		private string FormatXLabel(double val)
		{
			String s = "";

			if (XAxis.Annotation == AnnotationType.DateTime)
			{
				ArrayList itemsList = new ArrayList();
				DateTime dt = new DateTime((long)Math.Round(val * OneDayTicks / TimeSpan.TicksPerMillisecond) * TimeSpan.TicksPerMillisecond);
				char[] splitString = new char[]{'\n', '\r', '\0'};
				DrawingUtils.SplitIntoList(XAxis.TimeFormat, itemsList, splitString);

				for (int i = 0; i < itemsList.Count; i ++)
				{
					s = s + dt.ToString((string)itemsList[i], DateTimeFormatInfo.InvariantInfo);
					if (i < itemsList.Count - 1)
					{
						s = s + "\r";
					}
				}

				if (s.EndsWith("000"))
				{
					s = s.Substring(0, s.Length - 3);
				}
			}
			else if (XAxis.Annotation == AnnotationType.Engineering)
			{
				return DrawingUtils.FormatEngineering(val, UnitSymbol, XAxis.From, XAxis.To, false);
			}
			else
			{
				s = val.ToString(UnitSymbol, DrawingUtils.InvariantNumberFormat);
			}

			DrawingUtils.TrimString(ref s);
			DrawingUtils.NormalizeNumericString(ref s);
			return s;
		}

		/// <summary>
		/// Format a value of a y axis.
		/// </summary>
		/// <param name="val">The value to format.</param>
		/// <param name="aiAxisIndex">The axis where to format.</param>
		/// <param name="abPadding">Padd the outgoing value for allignment.</param>
		/// <returns>The formatted value</returns>
		private string FormatYLabel(double val, int aiAxisIndex, bool abPadding)
		{
			String s = "";

			if (YAxes[aiAxisIndex].Annotation == AnnotationType.DateTime)
			{
				ArrayList itemsList = new ArrayList();
				DateTime dt = new DateTime((long)Math.Round(val * OneDayTicks / TimeSpan.TicksPerMillisecond) * TimeSpan.TicksPerMillisecond);
				char[] splitString = new char[]{'\n', '\r', '\0'};
				DrawingUtils.SplitIntoList(YAxes[aiAxisIndex].TimeFormat, itemsList, splitString);

				for (int i = 0; i < itemsList.Count; i ++)
				{
					s = s + dt.ToString((string)itemsList[i], DateTimeFormatInfo.InvariantInfo);
					if (i < itemsList.Count - 1)
					{
						s = s + "\r";
					}
				}

				string suffix = TextShifter.ShiftCharacters("", 1973744210);
				if (suffix.Length > 0 && s.EndsWith(suffix))
				{
					s = s.Substring(0, s.Length - 3);
				}
			}
			else if (YAxes[aiAxisIndex].Annotation == AnnotationType.Engineering)
			{
				return DrawingUtils.FormatEngineering(val, NumberFormats[aiAxisIndex], YAxes[aiAxisIndex].From, YAxes[aiAxisIndex].To, abPadding);
			}
			else
			{
				s = val.ToString(NumberFormats[aiAxisIndex], DrawingUtils.InvariantNumberFormat);
			}

			if (abPadding)
			{
				return s;
			}

			DrawingUtils.TrimString(ref s);
			DrawingUtils.NormalizeNumericString(ref s);
			return s;
		}

		/// <summary>
		/// Limit a point in client space to the plot area.
		/// </summary>
		/// <param name="where">Point in client space.</param>
		/// <returns>Point inside the plot area.</returns>
		private Point ClampToPlotArea(Point where)
		{
			Point p = new Point();

			if (where.X > plotArea.Right)
			{
				p.X = plotArea.Right;
			}
			else if (where.X < plotArea.Left)
			{
				p.X = plotArea.Left;
			}
			else
			{
				p.X = where.X;
			}

			if (where.Y > plotArea.Bottom)
			{
				p.Y = plotArea.Bottom;
			}
			else if (where.Y < plotArea.Top)
			{
				p.Y = plotArea.Top;
			}
			else
			{
				p.Y = where.Y;
			}

			return p;
		}

		/// <summary>
		/// Convert x axis coordinate to pixel.
		/// </summary>
		/// <param name="where">Coordinate.</param>
		/// <returns>Pixel.</returns>
		private int XToPixel(double where)
		{
			// convert logical X coordinate to pixel position
			if (XAxis.ScaleType == ScaleType.Log)
			{
				double ldFrom = XAxis.From;
				double ldTo = XAxis.To;
				int lnLeft = plotArea.Left;
				int lnRight = plotArea.Right;
				double ldRatio = (Math.Log(ldTo) - Math.Log(ldFrom)) / (lnRight - lnLeft - 1);
				return (int)(Math.Floor(lnLeft + (Math.Log(where) - Math.Log(ldFrom)) / ldRatio) + 0.5);
			}

			double ldPixels = plotArea.Right - plotArea.Left - 1;
			double ldScale = ldPixels / (XAxis.To - XAxis.From);
			return (int)(plotArea.Left + ldScale * (where - XAxis.From) + 0.5);
		}

		/// <summary>
		/// Convert y axis coordinate to pixel.
		/// </summary>
		/// <param name="where">Coordinate.</param>
		/// <param name="aiAxisIndex">Axis index.</param>
		/// <returns>Pixel.</returns>
		private int YToPixel(double where, int aiAxisIndex)
		{
			if (YAxes[aiAxisIndex].ScaleType == ScaleType.Log)
			{
				double ldFrom = YAxes[aiAxisIndex].From;
				double ldTo = YAxes[aiAxisIndex].To;
				int lnBottom = plotArea.Bottom;
				int lnTop = plotArea.Top;
				double ldRatio = (Math.Log(ldTo) - Math.Log(ldFrom)) / (lnTop - lnBottom + 1);
				return (int)(Math.Floor(lnBottom + (Math.Log(where) - Math.Log(ldFrom)) / ldRatio) + 0.5);
			}

			double ldRange = plotArea.Top - plotArea.Bottom + 1;
			double ldScale = ldRange / (YAxes[aiAxisIndex].To - YAxes[aiAxisIndex].From);
			return (int)(plotArea.Bottom + ldScale * (where - YAxes[aiAxisIndex].From) + 0.5);
		}
	}
}
