using DynaPlot;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace index
{
    partial class Form1 : Form
    {
        public Form1()
        {
            Load += Form1_Load;
            Resize += Form1_Resize;
            {
                // All four arrays are indexed by the same item number, so their length must match
                // Nc; a null slot means that group was deleted.
                curvelist = new DataCurve[5];
                markerlist = new Marker[5];
                bitmaplist = new DataBitmap[5];
                labellist = new DynaPlot.Label[5];
            }

            // This call is required by the Windows Form Designer.
            InitializeComponent();
        }
        private const short Nc = 5;  // Number of curves
        private DataCurve[] curvelist;
        private Marker[] markerlist;
        private DataBitmap[] bitmaplist;
        private DynaPlot.Label[] labellist;
        private const string HTMLHelpFile = @"..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm";
        private const string HTMLTopicID = "221";



        #region Event handlers

        private void Form1_Load(object eventSender, EventArgs eventArgs)
        {
            double[] Y = new double[20];
            double[] X = new double[20];
            for (short I = 0; I <= Nc - 1; I++)
            {
                for (var J = 0; J <= 19; J++)
                {
                    X[J] = J;
                    Y[J] = I * 20 + 150d * (VBMath.Rnd() - 0.5d);
                }

                curvelist[I] = DynaPlot1.DataCurves.AddParametric("C" + I, 0d, 1d, Y);
                curvelist[I].Curve.DisplayInLegend = LegendMode.Display;
            }
            // Plot point markers
            for (short I = 0; I <= Nc - 1; I++)
            {
                // Markers sit at the odd x positions 2*I+1, which are 1, 3, …, 9, at y = -50, and
                // each bitmap below shares its marker's x.
                Marker m = DynaPlot1.Markers.Add(2 * I + 1, -50d, Color.Blue, MarkerType.Diamond);
                markerlist[I] = m;
                m.Name = I.ToString();
            }
            // Plot bitmaps
            for (short I = 0; I <= Nc - 1; I++)
            {
                DataBitmap b = DynaPlot1.DataBitmaps.Add("B" + I.ToString(), @"..\..\..\DynaPlot.bmp", 2 * I + 1, 50d, 20d, 1d);
                bitmaplist[I] = b;
            }
            // Plot user labels as annotation bar
            DynaPlot1.Axes.XAxis.Annotation = AnnotationType.Custom;
            for (short I = 0; I <= Nc - 1; I++)
            {
                // Labels go at x = 4*I+1, so item 4 is labelled at 17; Val turns the formatted
                // integer back into a double of the same value.
                DynaPlot.Label l = DynaPlot1.Axes.XAxis.Labels.Add(I.ToString(), Conversion.Val((4 * I + 1).ToString()));
                labellist[I] = l;
            }
            DynaPlot1.Axes.AutoScale();

            // Without the next two statements, the form would be incorrectly scaled
            // Because it would not be autoscaled for the label plot before display
            DynaPlot1.Cursors.Type = CursorType.Cross;
            DynaPlot1.Cursors.SizingFactor = 200; // Minimized version of cursor
            DynaPlot1.Cursors.MaxSize = 100;
            // It is because of a resize problem
            SetBounds(Left, Top, Width, Height - 1);
            DynaPlot1.Legend.Show.State = true;
        }  // Form1_Load



        private void DeleteButton_Click(object eventSender, EventArgs eventArgs)
        {
            string what = IndexText.Text;
            if (Operators.CompareString(what, "", false) != 0)
            {
                // Val reads the leading number and gives 0 when there is none, so such text
                // targets item 0; "2.6" rounds to 3, and a value beyond the short range throws
                // OverflowException because of the checked cast.
                var index = checked((short)Math.Round(Conversion.Val(what)));
                Form1Delete(ref index);
            }
        }
        #endregion

        #region Instance methods

        private void Form1Delete(ref short index)

        {
            // Numbers outside 0..Nc-1 are ignored, and a slot already nulled by an earlier delete
            // is skipped, so repeating a number does nothing.
            if ((index >= 0) & (index < Nc))
            {
                if (curvelist[index] is object)
                {
                    short l_Index;
                    // The removal position comes from each stored object's own Index, not from the
                    // item number, and it is read separately for each of the four collections.
                    l_Index = (short)curvelist[index].Index;
                    Debug.WriteLine("Index (" + index + ") = " + l_Index);
                    DynaPlot1.DataCurves.RemoveAt(l_Index);
                    curvelist[index] = null;

                    l_Index = (short)markerlist[index].Index;
                    DynaPlot1.Markers.RemoveAt(l_Index);
                    markerlist[index] = null;

                    l_Index = (short)bitmaplist[index].Index;
                    DynaPlot1.DataBitmaps.RemoveAt(l_Index);
                    bitmaplist[index] = null;

                    l_Index = (short)labellist[index].Index;
                    DynaPlot1.Axes.XAxis.Labels.RemoveAt(l_Index);
                    labellist[index] = null;

                }
            }
        }

        private void HelpButton_Renamed_Click(object eventSender, EventArgs eventArgs)
        {
            Help.ShowHelp(this, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID);
        }

        /// <summary>
        /// Puts the plot 1.4 button heights from the top and gives it the rest of the client area:
        /// a 25-pixel button gives a top of 35, so a 363-pixel-high client leaves 328.
        /// </summary>
        private void Form1_Resize(object eventSender, EventArgs eventArgs)
        {
            ((Control)DynaPlot1).SetBounds(0, (int)Math.Round(HelpButton_Renamed.Height * 1.4d), ClientRectangle.Width, (int)Math.Round(ClientRectangle.Height - HelpButton_Renamed.Height * 1.4d));
        }
        #endregion
    }
}
