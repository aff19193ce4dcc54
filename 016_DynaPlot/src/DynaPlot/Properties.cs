/*
 * Holds only a reference to the owning DynaPlot in owner, and attaches
 * DataSeries.PropertiesUiEditor as its UITypeEditor for property editing.
 */
#pragma warning disable

using System.Drawing.Drawing2D;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace DynaPlot
{
   [EditorAttribute(typeof(DataSeries.PropertiesUiEditor), typeof(UITypeEditor))]
   public class Properties   // sort of a subclass of DynaPlot
   {
      internal DynaPlot owner;
      
      public Properties(DynaPlot plot)
      {
         owner=plot;
      }  
   }   
}
