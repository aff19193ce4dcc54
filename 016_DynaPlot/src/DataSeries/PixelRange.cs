namespace DataSeries {
  using DynaPlot;

  /// <summary>
  /// Lower and upper pixel bounds.
  /// </summary>
  internal class PixelRange {
    /// <summary>
    /// Plain public fields in pixel units; no order between lower and upper is enforced.
    /// </summary>
    public int m_nPixelLower = 0;
    public int m_nPixelUpper = 0;


    public PixelRange(int pixelLower, int pixelUpper) {
      m_nPixelLower = pixelLower;
      m_nPixelUpper = pixelUpper;
    } // PixelRange


    public PixelRange() {
    } // PixelRange


    /// <summary>
    /// Copy constructor; other must not be null.
    /// </summary>
    public PixelRange(PixelRange other) {
      m_nPixelLower = other.m_nPixelLower;
      m_nPixelUpper = other.m_nPixelUpper;
    } // PixelRange


  } // PixelRange

} // DataSeries
