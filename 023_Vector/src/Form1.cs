/*
 * Holds a static list to which the Form1 constructor adds a weak reference to each new instance.
 */
using System.Collections;
using Microsoft.VisualBasic.CompilerServices;

namespace Vector
{
	partial class Form1
	{
		#region Upgrade Support 
		private static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
		#endregion 
	}
}
