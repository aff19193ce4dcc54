#pragma warning disable

using System.IO;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Drawing.Printing;
using System.Drawing.Imaging; // Bitmap class
using System.ComponentModel; // PropertyGrid stuff


namespace DynaPlot
{
   /// <summary>
   /// a plot contains all plot-wide properties including pens and
   /// background and border styles.
   /// </summary>
   [Browsable(false)]   // prevents Plot from showing up in property grid as expandable subclass
   public class Plot
   {                 
      /// <summary>
      /// Background and Border are not held here. They come from the owner's Layout, so they
      /// reflect its current state.
      /// </summary>
      DynaPlot owner;
      Pens pens;   // list of available pens           

      internal Plot(DynaPlot g2)
      {         
         owner=g2;
         pens=new Pens(owner);             
      }                  

      [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]      
      public Background Background 
      { 
         get{ return owner.Layout.Background; }
      }

      [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]            
      public Border Border 
      { 
         get{ return owner.Layout.Border; }
      }

      [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]            
      public Pens Pens 
      { 
         get{ return pens; }
      }

      
      /// <summary>
      /// The order Border, Background, Pens must match ReadBinary, since the stream has no section
      /// markers.
      /// </summary>
      internal void WriteBinary(BinaryWriter writer)
      {

         this.Border.Save(writer);
         this.Background.Save(writer);
         this.Pens.WriteTo(writer);
      }
      
      //************************************************************
      internal void ReadBinary(BinaryReader reader)
      {
         this.Border.Load(reader);
         this.Background.Load(reader);
         this.Pens.ReadFrom(reader);                     
      }

   }//end class Plot
   
}//end DynaPlot namespace
