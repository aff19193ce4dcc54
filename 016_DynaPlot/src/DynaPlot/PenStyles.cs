#pragma warning disable

using System;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DynaPlot
{
   /// <summary>
   /// pen styles is a collection of pen styles, used for several properties.
   /// define them using the "Add" method
   /// </summary>
   public class PenStyles : System.Collections.CollectionBase 
   {
      /// <summary>
      /// Handed to every PenStyle added, so all members notify the same plot.
      /// </summary>
      DynaPlot.BoolChangedHandler reference_to_plot_for_invocation;
   
      /// <summary>
      /// always start with index 0.
      /// </summary>
      int next_index=0;   // points to next parameter to output in cycle
      /// <summary>
      /// Lets a caller mark the current list as defaults to be replaced by the first new Add,
      /// without clearing it yet.
      /// </summary>
      bool replace_on_add=false;   // when true, the next Add clears the list first
      
      [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
      public PenStyle this[int index]  
      {
         get 
         {
            return (PenStyle) (List[index]);
         }
      }
            
      /// <summary>
      /// remove it from the list.
      /// </summary>
      public void RemoveAt(int index) 
      {
         // An out-of-range index shows a message box instead of throwing, and the list is left
         // unchanged.
         if (index> Count-1 || index <0)
         {
            MessageBox.Show(Text.TextShifter.ShiftCharacters("䱙卻婮慬桼漡癬絪葬謕鉨饐ꁘꝒ깊딄", 1722502160));
         } 
         else
         {
            List.RemoveAt(index);
            // Once a user removes an entry, a later Add appends instead of wiping the list.
            replace_on_add=false;     // clear already done
         }
      }
      
      public void Clear() 
      {
         // Resets the cycle and cancels a pending replace.
         while (List.Count > 0)
         {
            List.RemoveAt(0);
         }
         next_index=0;
         replace_on_add=false;   
      }
            
      //---------------
      // constructor
      //---------------
      internal PenStyles(DynaPlot.BoolChangedHandler changeHandler)
      {
         reference_to_plot_for_invocation=changeHandler;
      }
      
      /// add a style to the list
      public PenStyle Add(Color color, LineStyle style, int width)
      {                                      
         if (replace_on_add==true)
         {
            List.Clear();
            replace_on_add=false;
         }       
         PenStyle penStyle =new PenStyle(color, style, width, reference_to_plot_for_invocation);
         List.Add(penStyle);                   
         
         return penStyle;
      }
      
      /// <summary>
      /// Overwrites the style's existing change handler with this collection's.
      /// </summary>
      public void Add(PenStyle style)
      {         
         if (replace_on_add==true)
         {
            List.Clear();
            replace_on_add=false;
         }             
         style.SetChangeHandler(reference_to_plot_for_invocation);
         List.Add(style);       
      }

      // set internally so the next Add clears the list first
      internal bool ReplaceOnAdd
      {         
         set 
         {
            replace_on_add=value;  // the setter
         }
      }                  
      
      //---------------
      // next style in the cycle
      //---------------      
      internal PenStyle GetNext()
      {
         // An empty list gets a white dotted width-1 style, so GetNext never fails and the list is
         // never empty afterwards.
         if (List.Count==0)  // empty
         {
            PenStyle fallback = new PenStyle(Color.FromArgb(255,255,255),LineStyle.Dot,1,reference_to_plot_for_invocation);
            List.Add(fallback);
         }          
         
         // Wraps around. An index past the end after removals restarts at 0.
         if (next_index>=List.Count) 
         {
            next_index=0;
         }
         return (PenStyle) (List[next_index++]);//index is incremented in expression
      }
      
      // restart the cycle at the first style
      internal void ResetIndex()
      {
         next_index=0;
      }

      //---------------
      // serialization
      //---------------
      /// <summary>
      /// write
      /// </summary>

      internal void WriteBinary(BinaryWriter writer)
      {
         int serialization_version_number = 1;  // always write the latest version
         writer.Write(serialization_version_number);
         // Count is written before the entries so ReadBinary knows how many to read.
         writer.Write(List.Count);
         foreach(PenStyle ps1 in List)
         {
            ps1.WriteBinary(writer);
         }      
      }

      /// <summary>
      /// read an array of them
      /// </summary>
      internal void ReadBinary(BinaryReader reader)
      {
         int serialization_version_number = reader.ReadInt32();
         switch (serialization_version_number)
         {
            case 1:  // only one version exists
               break;
            default:
               throw new Exception(ErrorCode.BadFileFormat);  // "bad file format"               
         }
         
         next_index = 0;  // initialize output index to 0
         int eg18=reader.ReadInt32();
         // Clear also resets replace_on_add, so the Adds below append every loaded style.
         this.Clear();
         for(int tmp=0;tmp<eg18;tmp++) 
         {
            // Placeholder values are all overwritten by ReadBinary.
            PenStyle ps1 = new PenStyle(Color.Aqua, LineStyle.Solid, 1, reference_to_plot_for_invocation);
            ps1.ReadBinary(reader);
            this.Add(ps1);
         }         
      }
   }//end class
    
}//endnamespace
