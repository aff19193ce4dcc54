/*
 * Shifts each character down by the key plus 1789 times its position, wrapping within the 16-bit
 * char range.
 */
using XenoCode.User.Attributes;

namespace DynaPlot.Text
	{
	[Marker(1)]
	public class TextShifter
		{
		[Marker(16)]
		static public string ShiftCharacters(string content, int key)
			{
			char[] charArray = content.ToCharArray();
			for (int index = 0; index < charArray.Length; index++)
				{
				charArray[index] = (char)(charArray[index] - key - index * 1789);
				}
			return new string(charArray);
			}
		}
	}
