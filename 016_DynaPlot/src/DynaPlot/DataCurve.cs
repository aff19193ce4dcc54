using System;
using System.Drawing;
using System.IO;

namespace DynaPlot
{
    public class DataCurve
    {
        private Curve curve;
        internal ToleranceCurves toleranceCurves;
        internal int index;

        private DataSeries.IPlotView plotView = null;

        internal DataCurve(DynaPlot.BoolChangedHandler redrawHandler, DynaPlot.CurveHandler curveHandler,
                           DynaPlot.ToggleSwitchHandler visibilityHandler, string name,
                           double[] xValues, double[] yValues,
                           int colorIndex, PenStyle penStyle, PenStyle outOfBoundsPen)
        {

            curve = new Curve( redrawHandler, curveHandler,
                           visibilityHandler, name,
                           xValues, yValues, colorIndex, penStyle, outOfBoundsPen);

            curve.IsMarked = false;
            this.index = 0;

            toleranceCurves = new ToleranceCurves(null, redrawHandler, curveHandler, visibilityHandler);
        }//end of constructor for a non-function curve

        internal DataCurve(DynaPlot.BoolChangedHandler redrawHandler, DynaPlot.CurveHandler curveHandler,
                           DynaPlot.ToggleSwitchHandler visibilityHandler, string name,
                           double start, double end, double[] values,
                           int colorIndex, PenStyle penStyle, PenStyle outOfBoundsPen)
        {

            curve = new Curve( redrawHandler, curveHandler,
                                           visibilityHandler, name,
                                           start, end, values,
                                           colorIndex, penStyle, outOfBoundsPen);

            curve.IsMarked = false;
            this.index = 0;

            toleranceCurves = new ToleranceCurves(null, redrawHandler, curveHandler, visibilityHandler);
        }//end of constructor for a function curve

        #region Methods - (Properties)
        /// <summary> A Curve object contained in the DataCurves object @ieditor; ref
        /// </summary>
        public Curve Curve
        {
            get
            {
                return curve;
            }
        }

        /// <summary> The index of this DataCurve object in the DataCurves object @ieditor; int
        /// </summary>
        public int Index
        {
            get
            {
                return index;
            }
            set
            {
                index = value;
            }
        }

        /// <summary> if false the curve is out of tolerance @ieditor; bool
        /// </summary>
        public bool Verdict 
        { 
            get 
            {
                return curve.IsLocked;
            }
        }

        /// <summary> The tolerance curves associated with this curve @ieditor; ref
        /// </summary>
        public ToleranceCurves ToleranceCurves
        {
            get
            {
                return toleranceCurves;
            }
        }

        #endregion  
        
        internal void SetViewport(DataSeries.IPlotView view)
        {
            plotView = view;
            curve.SetPlotTransform(view);
            toleranceCurves.SetContext(view);
        }
    }//end of DataCurve class


    public class DataCurves : DataSeries.ICurveCollection
    {
        private DynaPlot.ToggleSwitchHandler visibilityHandler;
        private PenStyles penStyles;
        private PenStyle outOfBoundsPen;

        private DynaPlot.CurveHandler curveHandler = null;
        private DynaPlot.BoolChangedHandler redrawHandler = null;

        private DataSeries.IPlotView plotView = null;

        private DataSeries.DataCurveCollection curves = new DataSeries.DataCurveCollection();

        internal DataCurves( DataSeries.IPlotView plotView, DynaPlot.BoolChangedHandler redrawHandler, 
                             DynaPlot.CurveHandler curveHandler, 
                             DynaPlot.ToggleSwitchHandler visibilityHandler )
	    {
            this.plotView = plotView;
            this.redrawHandler = redrawHandler;
            this.curveHandler = curveHandler;
            this.visibilityHandler = visibilityHandler;

            outOfBoundsPen = new PenStyle(System.Drawing.Color.FromArgb(255, 0, 0), LineStyle.Solid, 1, redrawHandler);
            penStyles = new PenStyles(redrawHandler);
	    }//end of constructor

        #region Methods - (Properties)
        /// <summary> Returns the number of curve objects inside this collection @ieditor; int
        /// </summary>
        public int Count
        {
            get
            {
                return curves.Count;
            }
        }

        /// <summary> Allows direct access to a curve object in the DataCurves collection
        /// by passing in the index of the curve @ieditor; ref
        /// </summary>
        public Curve GetCurve(int index)
        {
            return curves[index].Curve;
        }

        /// <summary> Allows direct access to a dataCurve object in the DataCurves collection
        /// by passing in the index of the dataCurve @ieditor; ref
        /// </summary>
        public DataCurve this[int index]
        {
            get
            {
                return curves[index];
            }
        }
        #endregion

        #region Methods - (add, remove, and draworder)
        /// <summary> Adds a new curve to be plotted.  Returns a reference to the DataCurve
        /// that was added.  The reference can be used to set the graphical and numerical 
        /// properties of the curve that was added. The display order refers to the order 
        /// in which the curves are drawn.  We recommend that curves be added so that
        /// the display index reflects the implicit x-ordering of the data points.  Note
        /// that when display order is increasing, the curve with the highest display order
        /// is drawn on top of all other curves.  OutOfBoundsColor refers to the color which 
        /// is used to display portions of a curve that are outside the graph area @ieditor; function( disablereplay)
        /// </summary>
        public DataCurve Add(string name, double[] xValues, double[] yValues, int colorIndex = -1, bool isAFunction = false)
        {
            PenStyle penStyle = penStyles.GetNext();

            DataCurve tmp = new DataCurve( redrawHandler,     curveHandler, 
                                           visibilityHandler, 
                                           name, 
                                           xValues, yValues, 
                                           colorIndex, penStyle, outOfBoundsPen);

            tmp.SetViewport(plotView);
            tmp.Curve.IsAFunction = isAFunction;

            tmp.Curve.DrawIndex = curves.Count+1;

            tmp.Index = curves.Count;
            curves.Add(tmp);

            curveHandler(tmp.Curve);

            return tmp;
        }//end of add

        /// <summary> An alternative method for adding a curve that plotting a
        /// parametric representation [xi(t), yi(t)], for ti1 <= t <= ti2.
        /// @ieditor; function( disablereplay )
        /// </summary>
        public DataCurve AddParametric(string name, double start, double end, double[] values, int colorIndex = -1)
        {
            PenStyle penStyle = penStyles.GetNext();

            DataCurve tmp = new DataCurve( redrawHandler,     curveHandler,
                                           visibilityHandler,
                                           name,
                                           start, end,
                                           values, colorIndex, penStyle, outOfBoundsPen);

            tmp.Curve.IsAFunction = true;

            tmp.Curve.DrawIndex = curves.Count + 1;

            tmp.SetViewport(plotView);

            tmp.Index = curves.Count;
            curves.Add(tmp);

            curveHandler(tmp.Curve);

            return tmp;
        }//end of add parametric

        /// <summary> remove the specified curve (by index in the curve collection) @ieditor; function( disablereplay )
        /// </summary>
        public void RemoveAt( int position)
        {
            if (position < 0 || position > Count - 1)
            {
                System.Windows.Forms.MessageBox.Show("Index out of range");
                return;
            }

            int draworder = curves[position].Curve.DrawIndex;
            int index = curves[position].Index;

            curves.RemoveAt(position);

            for (int i = 0; i < curves.Count; i++)
            {
                Curve tmpCurve = curves[i].Curve;
                int dor = tmpCurve.DrawIndex;
                if (dor >= draworder)
                    tmpCurve.DrawIndex = dor - 1;

                int oldindex = curves[i].Index;
                if (oldindex >= index)
                    curves[i].Index = oldindex-1;
            }

            if (curves.Count == 0)
                penStyles.ResetIndex();

            curveHandler(null);

        }//end of remove curve

        /// <summary> Clears the current set of curves for a new plot @ieditor; function
        /// </summary>
        public void Clear()
        {
            while (curves.Count > 0)
                curves.RemoveAt(0);

            curveHandler(null);
        }//end of clear curves


        /// <summary> `The pen used for drawing data point curve segments when they are out of bounds. (see
        /// the color index in the DataCurve)` @ieditor; ref
        /// </summary>
        public PenStyle OutOfBoundsPen
        {
            get { return outOfBoundsPen; }
        }

        /// <summary> Holds a list of pen styles available for the curves.  The display
        /// index refers to which pen object in the list is associated with each curve @ieditor; ref
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
        public PenStyles PenStyles
        {
            get 
            { 
                return penStyles; 
            }
        }//end of pen styles


        /// <summary> Sets the draw index of curve `index` to
        /// `drawIndex`.  Curves between the old and the new draw index are shifted over by one to
        /// make space for this curve @ieditor; function( disablereplay )
        /// </summary>
        public void SetDrawOrder( int index, int drawIndex)
        {
            Curve curvecurr = curves[index].Curve;
            int aim = curvecurr.DrawIndex;
            for (int k = 0; k < curves.Count; k++)
            {
                Curve curve = curves[k].Curve;
                int di = curve.DrawIndex;
                if (di >= drawIndex && di <= aim)
                {
                    curve.DrawIndex = di + 1;
                }
                else if (di <= drawIndex && di >= aim)
                {
                    curve.DrawIndex = di - 1;
                }
            }
            curvecurr.DrawIndex = drawIndex;
            redrawHandler(false);
        }


        /// <summary> `Rotates the DrawOrder of the DataCurves by one step.
        /// If forward is true, the back curve moves to the front.
        /// Otherwise the topmost curve goes to the back` @ieditor; function( disablereplay )
        /// </summary>
        public void RotateDrawOrder(bool forward)
        {
            if (curves.Count < 2)
                return;

            int index0 = (forward == true ? 1 : curves.Count);
            int index1 = (forward == true ? curves.Count : 1);

            for (int i = 0; i < curves.Count; i++)
            {
                Curve curve = curves[i].Curve;
                long di = curve.DrawIndex;
                if (di == index0)
                {
                    SetDrawOrder(i, index1);
                    break;
                }
            }

            redrawHandler(false);
        }
        #endregion //end of methods - add, remove, draworder

        #region File IO serialization
        internal void WriteData(System.IO.BinaryWriter writer)
        {
            Int32 version = 1;
            
            writer.Write( version );
            PenStyles.WriteBinary(writer);

            OutOfBoundsPen.WriteBinary(writer);
        }//end of write to file

        internal void ReadData(System.IO.BinaryReader reader)
        {
            int version = reader.ReadInt32();

            if (version == 1)
            {
                PenStyles.ReadBinary(reader);
                OutOfBoundsPen.ReadBinary(reader);

                foreach (DataCurve dataCurve in curves)
                {
                    PenStyle tmpStyle = PenStyles.GetNext();
                    dataCurve.Curve.PenStyle.Color = tmpStyle.Color;

                    dataCurve.Curve.PenStyle.Style = tmpStyle.Style;
                    dataCurve.Curve.PenStyle.Width = tmpStyle.Width;
                }
            }
            else
            {
                throw new Exception( ErrorCode.BadFileFormat );
            }
        }//end of read from file
        #endregion
    }
}
