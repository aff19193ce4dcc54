/*
 * Defines event-argument classes that carry read-only data for marker, legend and error events.
 * Each is filled once by an internal constructor, so only code in the same assembly can create
 * one, and handlers can only read the values.
 */
using System;
using System.Windows.Forms;
using Microsoft.Win32;

namespace DynaPlot
{
  public class EnterMarkerRectangleEventArgs : System.EventArgs
  {
    private int index=-1;

    internal EnterMarkerRectangleEventArgs(int markerIndex)
    {
      index=markerIndex;
    }//EnterMarkerRectangleEventArgs

    public int Index
    {
      get {return index;}
    }//Index
  }//EnterMarkerRectangleEventArgs

  public class EnterLegendRectangleEventArgs : System.EventArgs
  {
    private int index=-1;
    /// <summary>
    /// The only constructor overwrites both defaults, so handlers always see the index and item
    /// type the caller passed.
    /// </summary>
    private LegendItemType itemType=LegendItemType.None;

    internal EnterLegendRectangleEventArgs(int itemIndex,LegendItemType legendItemType)
    {
      index=itemIndex;
      itemType=legendItemType;
    }//EnterLegendRectangleEventArgs

    public int Index
    {
      get {return index;}
    }//Index

    public LegendItemType ItemType
    {
      get {return itemType;}
    }//ItemType
  }//EnterLegendRectangleEventArgs

	/// <summary>
  /// Provides information about the Error event.
	/// </summary>
	public class ErrorEventArgs : System.EventArgs
	{
    private ErrorCode code;
	
		internal ErrorEventArgs(ErrorCode errorCode)
		{
      code=errorCode;
		}//ErrorEventArgs

    public ErrorCode Code
    {
      get {return code;}
    }
	}//ErrorEventArgs
}//namespace DynaPlot
