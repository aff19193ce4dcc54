using System.Windows.Forms;
using DynaPlot;

namespace DataSeries
{
	/// <summary>
	/// This interface contains the functions of DynaPlot which are intended for a visual control 
	/// of the DynaPlot system in order to perform collaborations with other visual controls.
	/// </summary>
	internal interface IPlotView
    {
        
        void Redraw(long flags);

        /// <summary>
        /// This function causes DynaPlot to delete its zoom stack.
        /// </summary>
        void ClearZoomStack(); 

        /// <summary>
        /// This function informs DynaPlot that some changes had been made to its 
        /// scale objects like SetMin() or SetMax(), so that the new scaling can be incorporated into the otherwise
        /// automatic calibration procedure which is bound to the correponding control events of DynaPlot.
        /// </summary>
        void ScaleChanged(); 

        /// <summary>
        /// This function calculates the scale value from the specified pixel coordinate in x direction.
        /// </summary>
        /// <param name="xPixelCoordinate">X pixel coordinate</param>
        /// <returns>
        /// The scale value in x direction.
        /// </returns>
        double PhysCoordinateX(int xPixelCoordinate);

        /// <summary>
        /// This function calculates the scale value from the specified pixel coordinate in y direction.
        /// </summary>
        /// <param name="yPixelCoordinate">Y pixel coordinate</param>
        /// <param name="axis">Y scale</param>
        /// <returns>
        /// The scale value in y direction.
        /// </returns>
        double PhysCoordinateY(int yPixelCoordinate, int axis);

        /// <summary>
        /// This function calculates the pixel coordinate in x direction from a given
        /// scale value.
        /// </summary>
        /// <param name="s">Scale value in x direction</param>
        /// <returns>
        /// The X pixel coordinate.
        /// </returns>
        int LogCoordinateX(double s);

        /// <summary>
        /// This function calculates the pixel coordinate in y direction from a given
        /// scale value.
        /// </summary>
        /// <param name="s">Scale value in y direction</param>
        /// <param name="axis">Y axis</param>
        /// <returns>
        /// The Y pixel coordinate.
        /// </returns>
        int LogCoordinateY(double s, int axis);

        /// <summary>
        /// This function returns the scale type of DynaPlot.
        /// </summary>
        /// <returns>
        /// The scale type of DynaPlot which is one of ScaleType.Lin, ScaleType.Log.
        /// </returns>
        int GetScaleType();

        /// <summary>
        /// Performs an auto-scaling for a given axis. 
        /// </summary>
        /// <param name="axis">The given axis to auto-scale</param>
        void AxisAutoscale(AxisType axis);

        void ScrollXY(AxisType axis, double value);
    }
}
