/*
 * Wraps the Graphics surface passed to draw-event handlers; only this assembly's internal
 * constructor sets it, and handlers get it read-only.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace DynaPlot
{
    public class DrawEventArgs : System.EventArgs
    {
        private Graphics graphics;

        internal DrawEventArgs(Graphics graphics)
        {
            this.graphics = graphics;
        }//DrawEventArgs

        public Graphics Graphics
        {
            get
            {
                return graphics;
            }
        }
    }//DrawEventArgs Class
}
