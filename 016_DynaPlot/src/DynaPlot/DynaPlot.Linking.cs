/*
 * Links this plot to other plots and handles image export, skin files and legend hover. Each X, Y
 * and Y1 axis may carry a PlotLinker Link and a LinkIndex. The private helpers pass scroll, zoom,
 * pan, margin and cursor changes to that link only when it is non-null, so an unlinked plot
 * ignores them. Skin files are written as a signature, a version and then the Chart, Plot,
 * DataCurves and ToleranceCurves sections, and loading reads them back in the same order. The
 * nested ActionState lets linked plots redraw, convert coordinates, scroll and autoscale this
 * control.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using Microsoft.Win32;

namespace DynaPlot
{
	public partial class DynaPlot : System.Windows.Forms.UserControl
	{
    #region public delegates
    /// <summary>
    /// Public event signatures; each passes the control as sender with an event-specific argument
    /// object.
    /// </summary>
    public delegate void ScaleChangedEventHandler(Object sender,ScaleChangedEventArgs e);
    public delegate void AutoScaleEventHandler(Object sender,AutoScaleEventArgs e);
    public delegate void CursorToggledEventHandler(Object sender,CursorToggledEventArgs e);
    public delegate void CursorModeChangedEventHandler(Object sender,CursorModeChangedEventArgs e);
    public delegate void CursorMovedEventHandler(Object sender,CursorMovedEventArgs e);
    public delegate void TimerEventHandler(Object sender,TimerEventArgs e);
    public delegate void DrawEventHandler(Object sender,DrawEventArgs e);
    public delegate void NeedCursorTextEventHandler(Object sender,NeedCursorTextEventArgs e);
    public delegate void NeedCursorDeltaTextEventHandler(Object sender,NeedCursorDeltaTextEventArgs e);
    public delegate void EnterLegendRectangleEventHandler(Object sender,EnterLegendRectangleEventArgs e);
    public delegate void ExecutedUserActionEventHandler(Object sender,ExecutedUserActionEventArgs e);
    public delegate void ExecutingUserActionEventHandler(Object sender,ExecutingUserActionEventArgs e);
    public delegate void EnterMarkerRectangleEventHandler(Object sender,EnterMarkerRectangleEventArgs e);
    public delegate void ErrorEventHandler(Object sender,ErrorEventArgs e);
    #endregion

    #region internal delegates
    /// <summary>
    /// Internal callback signatures, used within the assembly and not exposed to client code.
    /// </summary>
    internal delegate void IndexHandler(int index);
    internal delegate void ToggleSwitchHandler(bool state,ToggleSwitch toggleSwitch);
    internal delegate void RangeHandler(double from,double to);
    internal delegate void CurveHandler(Curve curve);
    internal delegate void IndexValueHandler(int curveIndex,int index);
    internal delegate void BoolChangedHandler(bool value);
    internal delegate bool ActionPermittedHandler(ActionType action);
    #endregion

    #region private methods
    /// <summary>
    /// Acts only when legend selection is enabled and the legend switch is on. A negative hit index
    /// means the point is over no entry. Work is done only when the hit entry differs from the one
    /// stored last time, so moving within one entry does nothing.
    /// </summary>
    private void UpdateLegendHover(Point point)
		{
			if (Legend.EnableSelection)
			{
				if (legendSwitch.IsOn())
				{
					int hitIndex=legendEntries.IndexOfHit(point);
					this.CreateGraphics();
					if (legendEntries.LastHitIndex!=hitIndex)
					{
						LegendItemType itemType=LegendItemType.None;
						int curveIndex=-1;
						// The stored index may be -1 or past the end after the entries shrink, so
						// it is range-checked before its area is invalidated.
						if (legendEntries.LastHitIndex>=0 && legendEntries.LastHitIndex<legendEntries.Count)
						{
							InvalidateLegendItem(legendEntries.LastHitIndex);
						}//if
            // Both the old and the new entry are invalidated so the old highlight is erased and
            // the new one is repainted.
            if (hitIndex>=0)
						{
							InvalidateLegendItem(hitIndex);
							legendEntries[hitIndex].Highlight();
							itemType=legendEntries[hitIndex].ItemType;
							curveIndex=legendEntries[hitIndex].GetIndex();
						}//if
						// Raised once per change; leaving all entries reports curve index -1 with
						// LegendItemType.None.
						OnEnterLegendRectangle(curveIndex,itemType);
					}//if
					// Stored even when unchanged, so the next call compares against this call's
					// hit.
					legendEntries.LastHitIndex=hitIndex;
				}
			}//if
		}//UpdateLegendHover

    /// <summary>
    /// Renders a fresh frame with paintState false into a bitmap sized to the client area, instead
    /// of copying the cached plotBitmap.
    /// </summary>
    private void CopyClientAreaToClipboard()
    {
      Rectangle clientArea=ClientRectangle;
      int width=clientArea.Width;
      Rectangle clientAreaForHeight=ClientRectangle;
      Bitmap bitmap=new Bitmap(width,clientAreaForHeight.Height);
      Graphics graphics=Graphics.FromImage(bitmap);
      DrawPlot(graphics,false);
      Clipboard.SetDataObject(bitmap);
		}//CopyClientAreaToClipboard

    /// <summary>
    /// Copies the cached plotBitmap, which holds whatever the last DrawPlot call composed.
    /// </summary>
    public void ToClipboard()
    {
      Clipboard.SetDataObject(plotBitmap);
    }//ToClipboard

    /// <summary>
    /// Shares its name with System.Drawing.Imaging.ImageFormat, which is why that type is always
    /// written out in full here.
    /// </summary>
    public enum ImageFormat
    {
      Bmp=0,
      Emf=1,
      Exif=2,
      Gif=3,
      Icon=4,
      Jpg=5,
      Png=6,
      Tiff=7,
      Wmf=8,
    }//ImageFormat

    /// <summary>
    /// Maps the control's format enum to the GDI+ format. Jpg maps to Jpeg. A value outside the
    /// enum, such as (ImageFormat)42, matches no case and falls back to Bmp.
    /// </summary>
    private static System.Drawing.Imaging.ImageFormat ToDrawingFormat(ImageFormat format)
    {
      System.Drawing.Imaging.ImageFormat result=System.Drawing.Imaging.ImageFormat.Bmp;
      switch(format)
      {
        case ImageFormat.Bmp : result=System.Drawing.Imaging.ImageFormat.Bmp;break;
        case ImageFormat.Emf : result=System.Drawing.Imaging.ImageFormat.Emf;break;
        case ImageFormat.Exif : result=System.Drawing.Imaging.ImageFormat.Exif;break;
        case ImageFormat.Gif : result=System.Drawing.Imaging.ImageFormat.Gif;break;
        case ImageFormat.Icon : result=System.Drawing.Imaging.ImageFormat.Icon;break;
        case ImageFormat.Jpg : result=System.Drawing.Imaging.ImageFormat.Jpeg;break;
        case ImageFormat.Png : result=System.Drawing.Imaging.ImageFormat.Png;break;
        case ImageFormat.Tiff : result=System.Drawing.Imaging.ImageFormat.Tiff;break;
        case ImageFormat.Wmf : result=System.Drawing.Imaging.ImageFormat.Wmf;break;
      }//switch
      return result;
    }//ToDrawingFormat

    /// <summary>
    /// Saves the cached plotBitmap from the last paint. FileMode.Create replaces any existing file
    /// with the same name.
    /// </summary>
    public void ToFile(string fileName,ImageFormat format)
    {
      FileStream stream=new FileStream(fileName,FileMode.Create);
      plotBitmap.Save(stream,DynaPlot.ToDrawingFormat(format));
      stream.Close();
    }//ToFile

    /// <summary>
    /// A Left or Right edge goes to the X axis link so linked plots can line up horizontally. Any
    /// other edge goes to both Y axis links. For example, Edge.Top with value 30 reaches YAxes[0]
    /// and YAxes[1] if both are linked.
    /// </summary>
    private void ApplyAxisEdge(Edge edge,int value)
		{
			if (edge==Edge.Left || edge==Edge.Right)
			{
				DataSeries.PlotLinker xLink=XAxis.Link;
				if (xLink!=null)
				{
				xLink.UpdateMargins(XAxis.LinkIndex,edge,value);
				}//if
			}
			else
			{
        if (YAxes[0].Link!=null)
        {
          DataSeries.PlotLinker yLink=YAxes[0].Link;
          yLink.UpdateMargins(YAxes[0].LinkIndex,edge,value);
        }//if
        if (YAxes[1].Link!=null)
        {
          DataSeries.PlotLinker y1Link=YAxes[1].Link;
          y1Link.UpdateMargins(YAxes[1].LinkIndex,edge,value);
        }//if
			}//if
		}//ApplyAxisEdge

    /// <summary>
    /// Scrolling is forwarded through PropagateAxisFrom. The zoom helpers below use PropagateAxisTo
    /// instead.
    /// </summary>
    private void ScrollXAxis(double value)
    {
      if (XAxis.Link!=null)
      {
        XAxis.Link.PropagateAxisFrom(XAxis.LinkIndex,value,AxisType.X);
      }
    }//ScrollXAxis

    private void ZoomXAxis(double value)
    {
      if (XAxis.Link!=null)
      {
        XAxis.Link.PropagateAxisTo(XAxis.LinkIndex,value,AxisType.X);
      }
    }//ZoomXAxis

    /// <summary>
    /// Index 0 selects the Y axis and any other index selects Y1, so axisIndex 1 propagates as
    /// AxisType.Y1.
    /// </summary>
    private void ScrollAxis(double value,int axisIndex)
    {
      AxisType axisType=axisIndex==0?AxisType.Y:AxisType.Y1;
      if (YAxes[axisIndex].Link!=null)
      {
        YAxes[axisIndex].Link.PropagateAxisFrom(YAxes[axisIndex].LinkIndex,value,axisType);
      }
    }//ScrollAxis

    /// <summary>
    /// The same index mapping as ScrollAxis, but forwarded through PropagateAxisTo.
    /// </summary>
    private void ZoomAxis(double value,long axisIndex)
    {
      AxisType axisType=axisIndex==0?AxisType.Y:AxisType.Y1;
      if (YAxes[axisIndex].Link!=null)
      {
        YAxes[axisIndex].Link.PropagateAxisTo(YAxes[axisIndex].LinkIndex,value,axisType);
      }
    }//ZoomAxis

    /// <summary>
    /// The X axis link receives the value through SyncCursorY.
    /// </summary>
    private void PanXAxis(double value)
    {
      if (XAxis.Link!=null)
      {
        XAxis.Link.SyncCursorY(XAxis.LinkIndex,value);
      }//if
    }//PanXAxis

    /// <summary>
    /// Only the link of the currently active Y axis is told. An active index other than 0 or 1
    /// reaches no link.
    /// </summary>
    private void PanYAxis(double value)
    {
      if (ActiveAxis.Index==0)
      {
        if (YAxes[0].Link!=null)
        {
          YAxes[0].Link.SyncCursorX(YAxes[0].LinkIndex,value);
        }//if
      }//if
      if (ActiveAxis.Index==1)
      {
        if (YAxes[1].Link!=null)
        {
          YAxes[1].Link.SyncCursorX(YAxes[1].LinkIndex,value);
        }//if
      }//if
    }//PanYAxis

    /// <summary>
    /// Each of the three axes that has a link is told separately. A partner linked on several axes
    /// therefore gets one call per link.
    /// </summary>
    private void SyncLinkedCursorEnabled(bool enabled)
    {
      if (AxesPart.XAxis.Link!=null)
      {
        AxesPart.XAxis.Link.SetCursorEnabled(AxesPart.XAxis.LinkIndex,enabled);
      }//if
      if (AxesPart.YAxis.Link!=null)
      {
        AxesPart.YAxis.Link.SetCursorEnabled(AxesPart.YAxis.LinkIndex,enabled);
      }//if
      if (AxesPart.Y1Axis.Link!=null)
      {
        AxesPart.Y1Axis.Link.SetCursorEnabled(AxesPart.Y1Axis.LinkIndex,enabled);
      }//if
    }//SyncLinkedCursorEnabled

    /// <summary>
    /// Passes the active cursor index to every linked axis, in the same X, Y, Y1 order.
    /// </summary>
    private void SyncLinkedActiveCursor(int index)
    {
      if (AxesPart.XAxis.Link!=null)
      {
        AxesPart.XAxis.Link.SetActiveCursor(AxesPart.XAxis.LinkIndex,index);
      }
      if (AxesPart.YAxis.Link!=null)
      {
        AxesPart.YAxis.Link.SetActiveCursor(AxesPart.YAxis.LinkIndex,index);
      }
      if (AxesPart.Y1Axis.Link!=null)
      {
        AxesPart.Y1Axis.Link.SetActiveCursor(AxesPart.Y1Axis.LinkIndex,index);
      }
    }//SyncLinkedActiveCursor

    /// <summary>
    /// Passes the floating-cursor state to every linked axis in the same order.
    /// </summary>
    private void SyncLinkedFloatingCursor(bool enabled)
    {
      if (AxesPart.XAxis.Link!=null)
      {
        AxesPart.XAxis.Link.SetFloatingCursor(AxesPart.XAxis.LinkIndex,enabled);
      }
      if (AxesPart.YAxis.Link!=null)
      {
        AxesPart.YAxis.Link.SetFloatingCursor(AxesPart.YAxis.LinkIndex,enabled);
      }
      if (AxesPart.Y1Axis.Link!=null)
      {
        AxesPart.Y1Axis.Link.SetFloatingCursor(AxesPart.Y1Axis.LinkIndex,enabled);
      }
    }//SyncLinkedFloatingCursor

    /// <summary>
    /// Asks each axis link to merge the axis range for this plot's link index.
    /// </summary>
    private void MergeLinkedAxisRanges()
    {
      if (AxesPart.XAxis.Link!=null)
      {
        AxesPart.XAxis.Link.MergeAxisRange(AxesPart.XAxis.LinkIndex);
      }
      if (AxesPart.YAxis.Link!=null)
      {
        AxesPart.YAxis.Link.MergeAxisRange(AxesPart.YAxis.LinkIndex);
      }
      if (AxesPart.Y1Axis.Link!=null)
      {
        AxesPart.Y1Axis.Link.MergeAxisRange(AxesPart.Y1Axis.LinkIndex);
      }
    }//MergeLinkedAxisRanges

    /// <summary>
    /// Writes the signature string, version 1 and then four sections. LoadSkin reads them in
    /// exactly this order, so a new section must be added to both methods at the same position.
    /// </summary>
    public void SaveSkin(string fileName)
    {
      FileStream stream=new FileStream(fileName,FileMode.Create);
      {
        BinaryWriter writer=new BinaryWriter(stream);
        writer.Write(DynaPlot.SkinSignature);
        int version=1;
        writer.Write(version);
        Chart.Save(writer);
        Plot.WriteBinary(writer);
        DataCurves.WriteData(writer);
        ToleranceCurves.Save(writer);
      }
      stream.Close();
    }

    /// <summary>
    /// A missing file throws FileNotFound before anything is opened. A wrong signature throws
    /// BadFileFormat without reading further.
    /// </summary>
    public void LoadSkin(string fileName)
    {
    if (new FileInfo(fileName).Exists)
    {
      FileStream stream=new FileStream(fileName,FileMode.Open);
      using (stream)
      {
      BinaryReader reader=new BinaryReader(stream);
      string signature=reader.ReadString();
      if (signature==DynaPlot.SkinSignature)
      {
        int version=reader.ReadInt32();
        switch(version)
        {
          case 1:Chart.Load(reader);break;
          // Any version other than 1 throws before the Plot, DataCurves and ToleranceCurves
          // sections are read.
          default : throw new Exception(ErrorCode.BadFileFormat);
        }//switch
        Plot.ReadBinary(reader);
        DataCurves.ReadData(reader);
        ToleranceCurves.Load(reader);
      } else
      {
        throw new Exception(ErrorCode.BadFileFormat);
      }
      stream.Close();
      }
      // Repaints only after all four sections have loaded.
      Invalidate();
      }
      else
      {
        throw new Exception(ErrorCode.FileNotFound);
      }
    }//LoadSkin

    /// <summary>
    /// Shown modally, so the call returns only after the dialog closes.
    /// </summary>
    public void AboutBox()
    {
      DataSeries.AboutForm2 aboutForm=new DataSeries.AboutForm2();
      aboutForm.ShowDialog();
    }//AboutBox

    /// <summary>
    /// Ticks in one day (864,000,000,000). DrawPlot multiplies day-valued date-time axis bounds by
    /// this to range-check them. For example, 1.5 days becomes 1,296,000,000,000 ticks.
    /// </summary>
    private static double OneDayTicks=new TimeSpan(24,0,0).Ticks;

    /// <summary>
    /// Adapts the owning control to the IPlotView interface, forwarding every call to the owner.
    /// </summary>
    private class ActionState : DataSeries.IPlotView
    {
      private DynaPlot owner;

      public ActionState(DynaPlot plot)
      {
        owner=plot;
      }//ActionState

      /// <summary>
      /// The flags are not inspected; the whole control is always invalidated.
      /// </summary>
      public void Redraw(long flags)
      {
        owner.Invalidate();
      }//Redraw

      /// <summary>
      /// Clears both scale history stacks, indices 0 and 1, unless the owner is set to keep its
      /// zoom stack.
      /// </summary>
      public void ClearZoomStack()
      {
        if (!owner.keepZoomStack)
        {
          owner.scaleHistory[0].Clear();
          owner.scaleHistory[1].Clear();
        }
      }//ClearZoomStack

      public void ScrollXY(AxisType axisType,double value)
      {
        owner.ShiftAxis(axisType,value);
      }//ScrollXY

      /// <summary>
      /// Returns the snapped value for the pixel, not the raw one.
      /// </summary>
      public double PhysCoordinateX(int pixel)
      {
        double result=owner.PixelToSnappedX(pixel);
        return result;
      }//PhysCoordinateX

      public double PhysCoordinateY(int pixel,int axisIndex)
      {
        double result=owner.PixelToSnappedY(pixel,axisIndex);
        return result;
      }//PhysCoordinateY

      public int LogCoordinateX(double value)
      {
        int pixel=owner.XToPixel(value);
        return pixel;
      }//LogCoordinateX

      public int LogCoordinateY(double value,int axisIndex)
      {
        int pixel=owner.YToPixel(value,axisIndex);
        return pixel;
      }//LogCoordinateY

      public int GetScaleType()
      {
        return owner.GetLogScaleFlags();
      }//GetScaleType

      public void AxisAutoscale(AxisType axisType)
      {
        owner.AutoScaleAxis(axisType);
      }//AxisAutoscale

      /// <summary>
      /// Clamps date-time ranges before the curves are rebuilt. When the X axis is date-time and
      /// From is greater than To, To becomes From plus one day, so From 5 and To 3 gives To 6.
      /// Negative bounds are then raised to 0. The Y axis checks run only inside this X date-time
      /// branch.
      /// </summary>
      public void ScaleChanged()
      {
        if (owner.XAxis.Annotation==AnnotationType.DateTime)
        {
          if (owner.XAxis.From>owner.XAxis.To)
          {
            owner.XAxis.To=owner.XAxis.From+1.0;
          }//if
          if (owner.XAxis.To<0)
          {
            owner.XAxis.To=0;
          }//if
          if (owner.XAxis.From<0)
          {
            owner.XAxis.From=0;
          }//if
          // Both Y axes, 0 and 1, are checked. An equal From and To on a date-time Y axis is
          // widened by one day.
          for (int i=0;i<2;i++)
          {
            if (owner.YAxes[i].Annotation==AnnotationType.DateTime)
            {
              if (owner.YAxes[i].From==owner.YAxes[i].To)
              {
                owner.YAxes[i].To=owner.YAxes[i].From+1.0;
              }//if
              if (owner.YAxes[i].From<0)
              {
                owner.YAxes[i].From=0;
              }//if
            }//if
            if (owner.YAxes[i].Annotation==AnnotationType.DateTime && owner.YAxes[i].To<0)
            {
              owner.YAxes[i].To=0;
            }//if
          }//for
        }//if
        // Transition points and tolerance crossings depend on the scale types, so the tracks are built anew.
        owner.UpdateCurve(null);
      }//ScaleChanged
    }//ActionState

    /// <summary>
    /// Opens the properties editor on the plot's properties and waits until it closes.
    /// </summary>
    private void ShowPropertiesEditor()
    {
      PropertiesEditorDialog dialog=new PropertiesEditorDialog(null,plotProperties);
      dialog.ShowDialog();
    }

    #endregion
  }//class DynaPlot
}//namespace DynaPlot
