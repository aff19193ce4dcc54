/*
 * Describes one pen for drawing a plot line, made of a color, a line style, a width and a sizing
 * factor, and turns these settings into System.Drawing Pen objects at draw time. Each public
 * setter passes a flag to an optional change handler shared with the owner: true when the line
 * style changes, false otherwise. CreatePenWithColor scales the width with ComputeScaledWidth and
 * looks up the GDI+ dash style in a static table. That table is filled by the static constructor,
 * and a custom pattern is added for the numbered Dot and Dash styles. WriteBinary and ReadBinary
 * store the four settings in a fixed order behind a version number.
 */
#pragma warning disable
 
//*************************************
/// <summary>
//class pen style: line style, color, thickness, dot spacing
/// 
/// </summary>
//*************************************
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Drawing.Printing;
using System.Drawing.Imaging; // Bitmap class
using System.ComponentModel; // PropertyGrid stuff
using System.IO; // FileStream class
using System.Collections.Generic; // List

namespace DynaPlot
{
   [TypeConverter(typeof(DataSeries.PenStyleConverter))]    
   public class PenStyle
   {
      LineStyle line_style;       // line style (solid, dashed...)
      Color pen_color;           // color
      /// <summary>
      /// Callback invoked after a setting changes; null means no one is notified. The constructors
      /// and SetChangeHandler set it, and the copy constructor shares the source's handler instead
      /// of clearing it.
      /// </summary>
      DynaPlot.BoolChangedHandler reference_to_plot_for_invocation=null;
      int line_width;         //default thickness
      
      int dot_dash_size_default;     // dot and dash sizing factor
      LineStyle saved_line_style; // saved when in XOR drag mode  (only used internally for drag, not serialized)
      /// <summary>
      /// Indexed by the integer value of a LineStyle and filled once by the static constructor, so
      /// every style used as an index must fall inside its length.
      /// </summary>
      static DashStyle[] DynaDashArrayToDrawingPen;   // line style to drawing dash style
               
      /// <summary>
      /// Pens built with this public constructor have no change handler, so edits made before the
      /// pen joins a collection notify no one. Every constructor starts the sizing factor at 10,
      /// matching the DefaultValue on WidthSizingFactor.
      /// </summary>
      public PenStyle(Color color, LineStyle style, int width)
      {
         pen_color=color;
         line_style=style;
         line_width=width;
         dot_dash_size_default=10;
         reference_to_plot_for_invocation=null;
      }

      // constructor for plot pens
      internal PenStyle(Color color, LineStyle style, int width, DynaPlot.BoolChangedHandler pr2)
      {
         pen_color=color;
         line_style=style;
         line_width=width;
         dot_dash_size_default=10;
         reference_to_plot_for_invocation=pr2;
      }
      
      /// <summary>
      /// Copies the four settings and the handler, but not the style kept by SaveStyle for
      /// RestoreStyle.
      /// </summary>
      internal PenStyle(PenStyle source)
      {
         pen_color=source.pen_color;
         line_style=source.line_style;
         line_width=source.line_width;
         dot_dash_size_default=source.dot_dash_size_default;
         reference_to_plot_for_invocation=source.reference_to_plot_for_invocation;
      }
           
      /// <summary>
      /// Called when a pen joins a collection, so that its later edits reach that collection's
      /// owner.
      /// </summary>
      internal void SetChangeHandler(DynaPlot.BoolChangedHandler pr2)         
      {       
         reference_to_plot_for_invocation=pr2;
      }
      
      [DefaultValue(10)]
      public int WidthSizingFactor
      {
         get 
         {                        
            return dot_dash_size_default;
         }
          
         set 
         {            
                        // Takes effect at the next ComputeScaledWidth call, where it caps the
                        // width at line thickness times this factor divided by 1000.
                        dot_dash_size_default=value;            
            if (reference_to_plot_for_invocation!=null)
               reference_to_plot_for_invocation(false);         // update given objects since controlling parameter changed
         }
      }
                       
      [DefaultValue(1)]
      public int Width   // pen width is multiple of PrintPlot.pen_sizing_factor    
      {    
         get 
         {  
            return line_width;                   
         }

         set 
         {
            // The value is not checked here; ComputeScaledWidth later raises any result below 1 to
            // 1.
            line_width=value;
            if (reference_to_plot_for_invocation!=null)
               reference_to_plot_for_invocation(false);         // update given objects since controlling parameter changed
         }
      }
      
      [DefaultValue(-1)]
      public Color Color 
      {
         get {  return pen_color; }
         set
         {            
            // Unlike the other setters, this one invokes the handler only when the color really
            // differs, so assigning the same color triggers nothing.
            if (pen_color!=value)
            {
               pen_color=value;         
               if (reference_to_plot_for_invocation!=null)
                  reference_to_plot_for_invocation(false);         // update given objects since controlling parameter changed
            }
         }
      }
      
      [DefaultValue(LineStyle.Solid)]
      public LineStyle Style 
      {
         get { return line_style; }
         set
         {            
            // Passes true rather than false, which lets the handler tell a style change apart from
            // width, factor and color changes.
            line_style=value;
            if (reference_to_plot_for_invocation!=null)
               reference_to_plot_for_invocation(true);   // update given objects since controlling parameter changed
         }
      }               
            
      /// <summary>
      /// Takes the smaller of the width times the print sizing factor and the integer product
      /// line_thickness times WidthSizingFactor divided by 1000, then raises the result to at least
      /// 1. Example: width 2, print factor 2.5, line_thickness 300 and factor 10 give min(5.0,
      /// 3000/1000=3) = 3. With line_thickness 50 the cap is 500/1000, which integer division makes
      /// 0, so the result becomes 1.
      /// </summary>
      internal int ComputeScaledWidth(int line_thickness, double printplot_sizing_factor)
      {     
         double factored=line_width*printplot_sizing_factor;
         int line_thickness2 = line_thickness;     
         line_thickness2=(int)DataSeries.DrawingUtils.minF(factored,(line_thickness*dot_dash_size_default/1000));
         line_thickness2 = DataSeries.DrawingUtils.maxint(1,line_thickness2);      
         return line_thickness2;
      }      
 
      /// <summary>
      /// return a pen to draw with
      /// </summary>   
      /// 
      internal Pen CreatePen(int line_thickness, double printplot_sizing_factor, bool xor_mode)
      {   
          // Black has every channel at zero, so the XOR with it in CreatePenWithColor leaves the
          // red, green and blue of the pen color unchanged.
          return CreatePenWithColor(line_thickness, Color.Black, printplot_sizing_factor, xor_mode);
      }

      /// <summary>
      /// return a pen to draw with
      /// </summary>
#pragma warning disable 
      internal Pen CreatePenWithColor(int line_thickness, Color v1, double printplot_sizing_factor, bool xor_mode)
      {   
         // Every pen built below takes this scaled width, and the custom patterns are multiples of
         // it.
         int line_thickness2 = ComputeScaledWidth(line_thickness, printplot_sizing_factor);
         // Holds the dash length, then the gap length; only the numbered Dot and Dash cases fill
         // it.
         float[] factors=new float[2];   // multiplied x line thickness for dash style, saves calc

         Pen pen;
                        
         switch (line_style)
         {
            case LineStyle.Invisible:  // invisible
               // Transparent and of width 0, so lines in this style draw nothing visible; the
               // scaled width is not used.
               pen=new Pen(Color.Transparent,0f);              
               pen.DashStyle=DashStyle.Solid;
               return pen;
            case LineStyle.Solid:
            case LineStyle.Dash:
            case LineStyle.Dot:
            case LineStyle.DashDot:
            case LineStyle.DashDotDot:               
              if (xor_mode)
                 {
                    // Each channel of the pen color is XORed with the matching channel of v1.
                    // Color.FromArgb with three components makes the result opaque, so the pen
                    // color's alpha is dropped. Example: red 200 against a v1 red of 255 gives 55.
                    pen=
                       new Pen(Color.FromArgb(
                          pen_color.R^v1.R,
                          pen_color.G^v1.G,
                          pen_color.B^v1.B),line_thickness2);
                 }
              else  // regular drawing mode
                 {
                    // A scaled width of 1 uses the Pen constructor without a width, which also
                    // yields width 1.
                    if (line_thickness2 ==1)
                       pen = 
                          new Pen(Color.FromArgb(pen_color.R^v1.R,pen_color.G^v1.G,pen_color.B^v1.B));   
                    else
                       pen=
                          new Pen(Color.FromArgb(pen_color.R^v1.R,pen_color.G^v1.G,pen_color.B^v1.B),line_thickness2);            
                 }
               // The five predefined GDI+ styles need only the dash style, so no custom pattern is
               // set for them.
               pen.DashStyle=PenStyle.DynaDashArrayToDrawingPen[(int)line_style];   
               return pen;

            // Dot styles use a dash one width long and a gap N widths long. Dash styles use a dash
            // three widths long and a gap N widths long. Example: Dash2 at scaled width 2 gives
            // the pattern {6, 4}.
            case LineStyle.Dot3:
               factors[0]=1*line_thickness2;
               factors[1]=3*line_thickness2;              
               break;
            case LineStyle.Dot2:
               factors[0]=1*line_thickness2;
               factors[1]=2*line_thickness2;              
               break;
            case LineStyle.Dot4:
               factors[0]=1*line_thickness2;
               factors[1]=4*line_thickness2;
               break;   
            case LineStyle.Dot5:  
               factors[0]=1*line_thickness2;              
               factors[1]=5*line_thickness2;                                       
               break;
            case LineStyle.Dash2:                 
                factors[0]=3*line_thickness2;
                factors[1]=2*line_thickness2;                                                          
                break;
            case LineStyle.Dash3:  
                factors[0]=3*line_thickness2;         
                factors[1]=3*line_thickness2;                 
                break;               
            
            case LineStyle.Dash4:
                factors[0]=3*line_thickness2;                  
                factors[1]=4*line_thickness2;                        
                break;
                
            case LineStyle.Dash5:
                factors[0]=3*line_thickness2;
                factors[1]= 5*line_thickness2;  
                break;     
         }
 
         // Reached only from a numbered Dot or Dash case, which the table maps to DashStyle.Custom
         // so that the factors supply the pattern.
         pen=
            new Pen(Color.FromArgb(pen_color.R^v1.R,
               pen_color.G^v1.G,pen_color.B^v1.B),line_thickness2);

         pen.DashStyle=PenStyle.DynaDashArrayToDrawingPen[(int)line_style];         
         pen.DashPattern=factors;             
          
         return pen;
      }                  
   
   
      /// <summary>
      /// Re-applies a style to an existing pen and keeps its color and width. The current width is
      /// rounded to the nearest integer before the pattern is scaled, so a width of 2.6 becomes 3
      /// and Dot2 gives {3, 6}.
      /// </summary>
      internal static void ApplyDashPattern(Pen p1, LineStyle es1)
      {
         float[] factors=new float[2];
         Pen ct1=p1;
         int line_thickness=(int)(ct1.Width+0.5);
         switch (es1)
         {
            case LineStyle.Dash2:
                factors[0]=3*line_thickness;
                factors[1]=2*line_thickness;                  
                break;
            case LineStyle.Dash4:
                factors[0]=3*line_thickness;
                factors[1]=4*line_thickness;                     
                break;               
            case LineStyle.Dash5:
                factors[0]=3*line_thickness;                
                factors[1]=5*line_thickness;       
                break;
            case LineStyle.Dash3:
                factors[0]=3*line_thickness;
                factors[1]=3*line_thickness;                             
                break;
            case LineStyle.Dot4:
                factors[0]=1*line_thickness;
                factors[1]=4*line_thickness;
                break;   
            case LineStyle.Dot5:  
                factors[0]=1*line_thickness;              
                factors[1]=5*line_thickness;                                       
               break;
            case LineStyle.Dot2:                  
                factors[0]=1*line_thickness;
                factors[1]=2*line_thickness;                                                          
                break;
            case LineStyle.Dot3:  
                factors[0]=1*line_thickness;              
                factors[1]=3*line_thickness;                                       
                break;               
            // Predefined styles, Invisible included, take only their dash style from the table and
            // return before any pattern is set; the pen's color is left as it was.
            case LineStyle.Solid:   // these aren't set by factors
            case LineStyle.Dash:
            case LineStyle.Dot:
            case LineStyle.DashDot:
            case LineStyle.DashDotDot:
            case LineStyle.Invisible:
               p1.DashStyle=PenStyle.DynaDashArrayToDrawingPen[(int)es1];
               return;
         }          
    
         DashStyle ds1=PenStyle.DynaDashArrayToDrawingPen[(int)es1];
         p1.DashStyle=ds1;            
         p1.DashPattern=factors;              
      }                     

      // save so can restore
      
      internal void SaveStyle()
      {
         // Stores the current style so that RestoreStyle can put it back after a temporary change.
         this.saved_line_style=this.line_style;            
      }      
      
      // restore the line style using the saved variable
      internal void RestoreStyle()
      {
         // Assigns through the Style property, so the change handler fires with true just as for a
         // direct style change.
         this.Style=this.saved_line_style;
      }


      /// <summary>
      /// serialize
      /// </summary>
      internal void WriteBinary(BinaryWriter writer)
      {
          // Five 32-bit integers, 20 bytes, are written in this order: version, style, color as
          // ARGB, width and sizing factor. ReadBinary must read them in the same order.
          int serialization_version_number=1;  // always write the latest version
          writer.Write(serialization_version_number);
      
         writer.Write((int)this.line_style);
         // ToArgb keeps the alpha channel, so Color.FromArgb in ReadBinary restores the full
         // color.
         writer.Write(this.pen_color.ToArgb());
         writer.Write(this.line_width);
         writer.Write(this.dot_dash_size_default);                     
      }
      
      //************************************************************
      internal void ReadBinary(BinaryReader reader)
      { 
         // This first integer is the version number; any value other than 1 throws before a
         // setting is read.
         int size=reader.ReadInt32();   // serialization version
         switch (size)
         {
            case 1:  // only one version exists
               // Values are assigned through the properties, so a connected handler runs after
               // each one, except for the color when the value read equals the current color.
               this.Style=(LineStyle)reader.ReadInt32();
               int eh04=reader.ReadInt32();
               this.Color=Color.FromArgb(eh04);
               this.Width=reader.ReadInt32();
               this.WidthSizingFactor=reader.ReadInt32();                            
               break;   
            default:
               throw new Exception(ErrorCode.BadFileFormat);
         }
      }
      
      //************************************************************
      //
      static PenStyle()
      {   // initialize drawing2d dash styles
         // The array must be longer than every LineStyle value used to index it, here or in
         // CreatePenWithColor and ApplyDashPattern.
         DashStyle[] dash_styles=new DashStyle[14];
         dash_styles[(int)LineStyle.Solid]=DashStyle.Solid;         
         dash_styles[(int)LineStyle.Dash]=DashStyle.Dash;
         dash_styles[(int)LineStyle.Dot]=DashStyle.Dot;
         dash_styles[(int)LineStyle.DashDot]=DashStyle.DashDot;
         dash_styles[(int)LineStyle.DashDotDot]=DashStyle.DashDotDot;
         // Invisible maps to Solid here because CreatePenWithColor makes its pen transparent
         // instead.
         dash_styles[(int)LineStyle.Invisible]=DashStyle.Solid;
         // Custom lets the DashPattern assigned later define the dashes.
         dash_styles[(int)LineStyle.Dash3]=DashStyle.Custom;
         dash_styles[(int)LineStyle.Dash2]=DashStyle.Custom;
         dash_styles[(int)LineStyle.Dash4]=DashStyle.Custom;
         dash_styles[(int)LineStyle.Dash5]=DashStyle.Custom;
         dash_styles[(int)LineStyle.Dot3]=DashStyle.Custom;
         dash_styles[(int)LineStyle.Dot2]=DashStyle.Custom;  
         dash_styles[(int)LineStyle.Dot4]=DashStyle.Custom;
         dash_styles[(int)LineStyle.Dot5]=DashStyle.Custom;
         PenStyle.DynaDashArrayToDrawingPen=dash_styles;
      }
   }//endclass
}//endnamespace
