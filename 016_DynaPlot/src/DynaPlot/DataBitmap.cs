namespace DynaPlot
{
    using System;
    using System.Drawing;
    using System.IO;

    public class DataBitmap
    {
        private LegendMode legendMode = LegendMode.Selectable;
        private DynaPlot.BoolChangedHandler redrawHandler = null;
        private System.Drawing.Bitmap bitmap;
        private int index;
        private string name;
        private string fileName;
        private double positionX;
        private double positionY;
        private double resolutionX; //resolution of screen in x-axis
        private double resolutionY; //resolution of screen in y-axis

        private ToggleSwitch visible = null;

        internal DataBitmap(DynaPlot.BoolChangedHandler redrawHandler, DynaPlot.ToggleSwitchHandler visibilityHandler, string name, string fileName, double positionX, double positionY, double resolutionX, double resolutionY)
        {
            this.redrawHandler = redrawHandler;
            visible = new ToggleSwitch(true, visibilityHandler);

            this.index = 0;
            this.name = name;
            this.fileName = fileName;
            this.positionX = positionX;
            this.positionY = positionY;
            this.resolutionX = resolutionX;
            this.resolutionY = resolutionY;
            this.bitmap = null;
            this.legendMode = LegendMode.Selectable;
        }

        internal System.Drawing.Bitmap LoadBitmap()
        {
            if (bitmap == null)
            {
                if (fileName.Length > 0)
                {
                    FileInfo file = new FileInfo(fileName);
                    if (file.Exists)
                    {   
                        bitmap = new System.Drawing.Bitmap(file.FullName);
                    }
                }
            }
            return bitmap;
        }

        #region Methods - Properties
        /// <summary> If true, displays the name of the bitmap in the legend ( @ieditor; true ) 
        /// </summary>
        public LegendMode DisplayInLegend
        {
            get
            {
                return legendMode;
            }
            set
            {
                legendMode = value;
                redrawHandler(false);
            }
        }

        /// <summary> Controls the visibility of a bitmap when drawn @ieditor; enum
        /// </summary>
        public ToggleSwitch Visible
        {
            get
            {
                return visible;
            }
        }

        /// <summary> Points to a specific bitmap in the DataBitmaps collection. @ieditor; int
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

        /// <summary> Name associated with the bitmap. @ieditor; string
        /// </summary>
        public string Name
        {
            get
            {
                return name;
            }
            set
            {
                name = value;
            }
        }

        /// <summary> Name of the BMP file to draw @ieditor; file
        /// </summary>
        public string FileName
        {
            get
            {
                return fileName;
            }
            set
            {
                fileName = value;
                bitmap = null;
                redrawHandler(false);
            }
        }

        /// <summary> Resolution of the screen in the x-axis. 
        /// This value is used to determine how the bitmap is scaled when it is drawn.
        /// @ieditor; double
        /// </summary>
        public double ResolutionX
        {
            get
            {
                return resolutionX;
            }
            set
            {
                resolutionX = value;
            }
        }

        /// <summary> Resolution of screen in the y-axis. 
        /// This value is used to determine how the bitmap is scaled when it is drawn.
        /// @ieditor; double
        /// </summary>
        public double ResolutionY
        {
            get
            {
                return resolutionY;
            }
            set
            {
                resolutionY = value;
            }
        }
        #endregion  

        internal System.Drawing.Size GetBitmapSize()
        {
            if (bitmap != null)
                return new System.Drawing.Size(bitmap.Width, 
                                               bitmap.Height);
            else
                return new System.Drawing.Size( 0, 0 );
        }//end of maximum size

        internal DataSeries.Vector2D GetResolution()
        {
            return new DataSeries.Vector2D(positionX, positionY);
        }//end of position
    } //end of DataBitmap Class



    public class DataBitmaps : System.Collections.CollectionBase
    {

        private DynaPlot.ToggleSwitchHandler visibilityHandler;
        private DynaPlot.BoolChangedHandler redrawHandler = null;

        internal DataBitmaps(DynaPlot.BoolChangedHandler redrawHandler, DynaPlot.ToggleSwitchHandler visibilityHandler)
        {
            this.redrawHandler = redrawHandler;
            this.visibilityHandler = visibilityHandler;
        }

        public DataBitmap this[int index]
        {
            get
            {
                return (DataBitmap)List[index];
            }
        }

        #region Methods - DataBitmaps
        /// <summary> Adds a new bitmap to the drawing.  
        /// Returns a reference to the DataBitmap that was added.  The reference 
        /// can be used to set the graphical properties of the bitmap. 
        /// @ieditor; function( disablereplay )
        /// </summary>
        public DataBitmap Add(string name, string fileName, 
                              double positionX, double positionY, double resolutionX, double resolutionY)
        {
            FileInfo file = new FileInfo(fileName);
            if (!file.Exists)
                throw new Exception(ErrorCode.FileNotFound);

            DataBitmap aBitmap = new DataBitmap( redrawHandler, visibilityHandler,
                                                 name, fileName, 
                                                 positionX, positionY, resolutionX, resolutionY);

            aBitmap.Index = List.Count;

            List.Add(aBitmap);

            redrawHandler(false);

            return aBitmap;
        }//end of Add

        /// <summary> Removes the specified DataBitmap object from the collection.  Note:  Indexes of bitmaps
        /// are renumbered when a bitmap is removed. @ieditor; function
        /// </summary>
        public void RemoveAt(int position)
        {
            if (position < 0 || position > Count - 1)
            {
                System.Windows.Forms.MessageBox.Show("Index out of range");
                return;
            }

            DataBitmap aBitmap = this[position];
            int index = aBitmap.Index;

            List.RemoveAt(position);

            //renumber indices to remaining bitmaps
            for (int i = 0; i < List.Count; i++)
            {
                aBitmap = (DataBitmap)List[i];
                int oldindex = aBitmap.Index;
                if (oldindex >= index)
                {
                    aBitmap.Index = oldindex-1;
                }
            }

            redrawHandler(false);
        }


        /// <summary> Removes all bitmaps from the collection. @ieditor; function
        /// </summary>
        public void Clear()
        {
            while (List.Count > 0)
                List.RemoveAt(0);

            redrawHandler(false);
        }
        #endregion


    }//end of DataBitmaps Class
}
