/*
 * Holds the chart background settings: color, an optional image path, stretching and transparency.
 * After every setter it calls the owner's BoolChangedHandler with false. Setting Bitmap also loads
 * the image file into memory, and GetLoadedBitmap hands that image out. Save and Load exchange a
 * version-1 binary block in a fixed field order. Load goes back through the Color and Bitmap
 * setters, so the image is reloaded from the stored path.
 */
using System.IO;
using System.Drawing;

namespace DynaPlot
{
  /// <summary>
  /// 
  /// </summary>
  public class Background
  {
    private DynaPlot.BoolChangedHandler m_Chart;
    private Color m_Color = Color.FromKnownColor(KnownColor.Control);
    private string m_Bitmap = "";
    private bool m_StretchBitmap = false;
    private bool m_Transparent = false;
    /// <summary>
    /// Image loaded from m_Bitmap. It is null when the path is empty or names no existing file, so
    /// a missing file leaves the path set with nothing loaded to draw.
    /// </summary>
    private System.Drawing.Bitmap m_BM = null;

    internal Background(DynaPlot.BoolChangedHandler Chart)
    {
      m_Chart = Chart;
    }

    internal System.Drawing.Bitmap GetLoadedBitmap()
    {
      return m_BM;
    }

    /// <summary>
    /// 
    /// </summary>
    public Color Color
    {
      set
      {
        m_Color = value;
        m_Chart.Invoke(false);
      }
      get { return m_Color; }
    }

    /// <summary>
    /// NULL
    /// </summary>
    public string Bitmap
    {
      set
      {
        m_Bitmap = value;
        // An empty path clears the image without touching the file system.
        if (m_Bitmap.Length == 0)
        {
          m_BM = null;
        }
        else
        {
          FileInfo fi = null;
          // Only exceptions from building the FileInfo, such as from an ill-formed path, become
          // CannotOpenFile. Errors from loading the image itself are not caught here.
          try
          {
            fi = new FileInfo(m_Bitmap);
          }
          catch (System.Exception)
          {
            throw new Exception(ErrorCode.CannotOpenFile);
          }

          if (!fi.Exists)
            m_BM = null;
          else
            m_BM = new Bitmap(m_Bitmap);
        }
        m_Chart.Invoke(false);
      }
      get { return m_Bitmap; }
    }

    /// <summary>
    /// transparency mode of background
    /// </summary>
    [System.ComponentModel.DefaultValue(false)]
    public bool Transparent
    {
      set
      {
        m_Transparent = value;
        m_Chart.Invoke(false);
      }
      get { return m_Transparent; }
    }

    /// <summary>
    /// stretch an underlying bitmap to fill chart area
    /// </summary>
    [System.ComponentModel.DefaultValue(false)]
    public bool StretchBitmap
    {
      set
      {
        m_StretchBitmap = value;
        m_Chart.Invoke(false);
      }
      get { return m_StretchBitmap; }
    }

    #region internal

    internal void Save(System.IO.BinaryWriter stream)
    {
      stream.Write(1);
      stream.Write(m_Color.ToArgb());
      stream.Write(m_Bitmap);
      stream.Write(m_StretchBitmap);
      stream.Write(m_Transparent);
    }

    internal void Load(System.IO.BinaryReader stream)
    {
      // The leading version must be 1 to match Save; any other value throws before the remaining
      // fields are read.
      int iVersion = stream.ReadInt32();
      if (iVersion != 1)
      {
        throw new Exception(ErrorCode.BadFileFormat);
      }
      int iColor = stream.ReadInt32();
      Color = Color.FromArgb(iColor);
      m_Bitmap = stream.ReadString();
      m_StretchBitmap = stream.ReadBoolean();
      m_Transparent = stream.ReadBoolean();
      // Reassigning the stored path through the setter loads the image and calls the change
      // handler again. If the file no longer exists, the path is kept and the image stays null.
      Bitmap = m_Bitmap;
    }
    #endregion
  }
}
