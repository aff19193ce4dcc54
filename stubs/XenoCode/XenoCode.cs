// Stand-in for the obfuscator's attribute library (XenoCode), which cannot be had.
// It holds only the namespaces the library imports and the Marker attribute it applies; the attribute does nothing.
using System;

namespace XenoCode.Utility { }

namespace XenoCode.UIHelpers.ToolBoxes { }

namespace XenoCode.User { }

namespace XenoCode.User.Attributes
{
	[AttributeUsage(AttributeTargets.All, AllowMultiple = true)]
	public sealed class MarkerAttribute : Attribute
	{
		public MarkerAttribute(int value) { }
	}
}
