using System;
using System.IO;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.ComponentModel;

using DynaPlot;
using DataSeries;
using DynaPlot.Text;

namespace DynaPlot
{
  /// <summary>
  /// Visual Object for displaying one or more curves.
  /// Supports printing and image generation. Also
  /// suppports user interactions with mouse and keyboard.
  /// </summary>
  public partial class DynaPlot : UserControl
  {
    /// <summary>
    /// Axes preference settings.
    /// </summary>
    [DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
    public Axes Axes
    {
      /*************************************************************************/
      /* Aufgabe: liefert Axen-Preference-Objekt. Read-only.                   */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: Axen-Preference-Objekt                                  */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 17-JUN-2005                                          */
      /*************************************************************************/
      get 
      { 
        return AxesPart; 
      }
    }

    /// <summary>
    /// Access to the user action settings.
    /// </summary>
    [Browsable( false )]
    public Action Action
    {
      /*************************************************************************/
      /* Aufgabe: Liefert das Action-Objekt. Read-only.                        */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: aktuelles Action-Objekt                                 */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 17-JUN-2005                                          */
      /*************************************************************************/
      get 
      { 
        return pendingAction; 
      }
    }

    /// <summary>
    /// Number access to data curves.
    /// </summary>
    [Browsable( false )]
    [DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
    public DataCurves DataCurves
    {
      /*************************************************************************/
      /* Aufgabe: Liefert das DataCurves-Objekt. Read-only.                    */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: aktuelles DataCurves-Objekt                             */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 17-JUN-2005                                          */
      /*************************************************************************/
      get 
      { 
        return Curves; 
      }
    }

    /// <summary>
    /// Number access to bitmaps..
    /// </summary>
    [Browsable( false )]
    [DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
    public DataBitmaps DataBitmaps
    {
      /*************************************************************************/
      /* Aufgabe: Liefert das DataBitmaps-Objekt. Read-only.                   */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: aktuelles DataBitmaps-Objekt                            */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 17-JUN-2005                                          */
      /*************************************************************************/
      get 
      { 
        return dataBitmaps; 
      }
    }

    /// <summary>
    /// Number access to tolerance curves.
    /// </summary>
    [Browsable( false )]
    [DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
    public ToleranceCurves ToleranceCurves
    {
      /*************************************************************************/
      /* Aufgabe: Liefert das ToleranceCurves-Objekt. Read-only.               */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: aktuelles ToleranceCurves-Objekt                        */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 4-MAY-2006                                           */
      /*************************************************************************/
      get { return toleranceCurves; }
    }

    /// <summary>
    /// Mouse cursor access.
    /// </summary>
    [Browsable( false )]
    public Cursors Cursors
    {
      /*************************************************************************/
      /* Aufgabe: Liefert das Cursors-Objekt. Read-only.                       */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: aktuelles Cursors-Objekt                                */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 17-JUN-2005                                          */
      /*************************************************************************/
      get 
      { 
        return cursorSet; 
      }
    }

    /*************************************************************************/
    /* Aufgabe: Verwaltet den Namen der (optionalen) Logoxe Datei.           */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: (neuer) Name der Logo-Datei bzw. leerer String     */
    /* Rückgabewert: aktueller Name der Logo-Datei                           */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Filename (including path) to a optional logo bitmap, i.e "C:\Test\mydate.bmp".
    /// Note that you can always use DataBitmaps to add one or several logos to the plot!
    /// In this case you have much better control.
    /// Specify an empty string to set this switch off.
    /// </summary>
    [Browsable( false )]
    public string Logo
    {
      get { return footer; }
      set 
      { 
        footer = value;
        isDrawing = footer.Length > 0;
        if ( footer.Length > 0 )
        {
          FileInfo fileInfo = new FileInfo( footer );
          if ( fileInfo.Exists == true )
            backBuffer = new Bitmap( footer );
          else
            backBuffer = null;
        }
      }
    }

    /// <summary>
    /// Legend access.
    /// </summary>
    [Browsable( false )]
    [DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
    public Legend Legend
    {
      /*************************************************************************/
      /* Aufgabe: Liefert das Legend-Objekt. Read-only.                        */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: aktuelles Legend-Objekt                                 */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 17-JUN-2005                                          */
      /*************************************************************************/
      get 
      { 
        return legend; 
      }
    }

    /// <summary>
    /// Timer that supports asynchronous repainting of the graph.
    /// </summary>
    [Browsable( false )]
    public Timer Timer
    {
      /*************************************************************************/
      /* Aufgabe: Liefert das Timer-Objekt. Read-only.                         */
      /* Vorgehen: siehe unten                                                 */
      /* Übergabeparameter: keine                                              */
      /* Rückgabewert: aktuelles Timer-Objekt                                  */
      /* Seiteneffekte: keine                                                  */
      /* Threadsicherheit: unsafe                                              */
      /* Letzte Änderung: 17-JUN-2005                                          */
      /*************************************************************************/
      get 
      { 
        return refreshTimer; 
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das AutoScale-Ereignis aus.                             */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: keine                                              */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the AutoScale event.
    /// </summary>
    protected virtual void OnAutoScale()
    {
      /**********************************/
      /* Ereignis auslösen (Listeners!) */
      /**********************************/
      if ( autoScale != null )
      {
        AutoScaleEventArgs args = new AutoScaleEventArgs();
        autoScale( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das Draw-Ereignis aus.                                  */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Graphik-Referenz (operationales Raster)            */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the Draw event for custom graph annotation.
    /// </summary>
    /// <param name="graphics">
    /// The graphical object that may be used to draw on.
    /// </param>
    protected virtual void OnDraw( Graphics graphics )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( draw != null )
      {
        DrawEventArgs args = new DrawEventArgs( graphics );
        draw( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das Timer-Ereignis aus.                                 */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: keine                                              */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the Timer event that may be used to
    /// initiate regular actions.
    /// </summary>
    protected virtual void OnTimer()
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( timerHandler != null )
      {
        TimerEventArgs args = new TimerEventArgs();
        timerHandler( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das ScaleChanged-Ereignis aus.                          */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: keine                                              */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the ScaleChanged event that may be used to
    /// initiate either reading out tick values, when a bitmap ticks setting
    /// exists (tick resolution) or jut for reporting reasons. Note that the
    /// canvas is adjusted after the event call, causing a subsequent OnDraw
    /// event call.
    /// </summary>
    protected virtual void OnScaleChanged()
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( scaleChanged != null )
      {
        ScaleChangedEventArgs args = new ScaleChangedEventArgs();
        scaleChanged( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das CursorMove-Ereignis aus.                            */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: keine                                              */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the CursorMoved event that may be used to
    /// initiate reading out tick values.
    /// </summary>
    /// <param name="xValue">The x-value, in real-world unit.</param>
    /// <param name="yValue">The y-value, in real-world unit.</param>
    protected virtual void OnCursorMoved( double xValue, double yValue )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( cursorMoved != null )
      {
        CursorMovedEventArgs args = new CursorMovedEventArgs( xValue, yValue );
        cursorMoved( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das ExecutingUserAction-Ereignis aus.                   */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Typ der noch nicht ausgelösten UserAction          */
    /* Rückgabewert: Typ der ausgelösten UserAction                          */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the ExecutingUserAction event that may be used to
    /// initiate custom action if the standard action is not the
    /// desired one.
    /// </summary>
    protected virtual void OnExecutingUserAction( ref ActionType actionType )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( executingUserAction != null )
      {
        ExecutingUserActionEventArgs args = new ExecutingUserActionEventArgs( ref actionType );
        executingUserAction( this, args );
        actionType = args.Action;
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das ExecutedUserAction-Ereignis aus.                    */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Typ der ausgelösten UserAction                     */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the ExecutedUserAction event that may be used to
    /// initiate custom action (post-processing), .
    /// </summary>
    protected virtual void OnExecutedUserAction( ActionType actionType )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( executedUserAction != null )
      {
        ExecutedUserActionEventArgs args = new ExecutedUserActionEventArgs( actionType );
        executedUserAction( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das CursorToggled-Ereignis aus.                         */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: keine                                              */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the CursorToggled event that may be used to
    /// initiate reading out current cursor values.
    /// </summary>
    protected virtual void OnCursorToggled()
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( cursorToggled != null )
      {
        CursorToggledEventArgs args = new CursorToggledEventArgs();
        cursorToggled( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das CursorModeChanged-Ereignis aus.                     */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: true=one-cursor-mode, false=two-cusors-mode        */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the CursorModeChanged event that may be used to
    /// initiate reading out current cursor values.
    /// </summary>
    /// <param name="oneCursorMode">
    /// True if one-cursor mode is the current cursor mode,
    /// false if two-cursors mode is the current cursor mode.
    /// </param>
    protected virtual void OnCursorModeChanged( bool oneCursorMode )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( cursorModeChanged != null )
      {
        CursorModeChangedEventArgs args = new CursorModeChangedEventArgs( oneCursorMode );
        cursorModeChanged( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das NeedCursorText-Ereignis aus.                        */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Curve-Index (-1 for Axis1), x&y-Werte, Color       */
    /* Rückgabewert: vom UserControl zu setzender String                     */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the NeedCursorText event that may be used to
    /// define custom cursor text provision.
    /// </summary>
    protected virtual void OnNeedCursorText
      ( 
         int     cursorNumber,
         int     axisNumber,
         int     index,
         double  xValue,
         double  yValue,
         Color   color,
         ref string cursorText
      )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( needCursorText != null )
      {
        NeedCursorTextEventArgs args = new NeedCursorTextEventArgs
          ( cursorNumber, axisNumber, index, xValue, yValue, color, ref cursorText );
        needCursorText( this, args );
        cursorText = args.CursorText;
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das NeedCursorDeltaText-Ereignis aus.                   */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Indizes, x- und y-Werte der beiden Curver/Cursor   */
    /* Rückgabewert: vom UserControl zu setzender String                     */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the NeedCursorDeltaText event that may be used to
    /// define custom cursor text (of the delta) provision.
    /// </summary>
    protected virtual void OnNeedCursorDeltaText
      (
        int firstIndex,
        int secondIndex, 
        double value1, 
        double value2,
        double value3, 
        double value4,
        Color  firstColor, 
        Color  secondColor,
        ref string cursorText
      )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( needCursorDeltaText != null )
      {
        NeedCursorDeltaTextEventArgs args = new NeedCursorDeltaTextEventArgs
          ( firstIndex, secondIndex, value1, value2,
            value3, value4, firstColor, secondColor, ref cursorText );
        needCursorDeltaText( this, args );
        cursorText = args.CursorText;
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das EnterLegendRectangle-Ereignis aus.                  */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Index der Kurve/des Symbols, Typ des Items         */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the EnterLegendRectangle event that may be used to
    /// initiate custom action (post-processing), .
    /// </summary>
    protected virtual void OnEnterLegendRectangle( int index, LegendItemType itemType )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( enterLegendRectangle != null )
      {
        EnterLegendRectangleEventArgs args = new EnterLegendRectangleEventArgs( index, itemType );
        enterLegendRectangle( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das EnterMarkerRectangle-Ereignis aus.                  */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Index der Kurve/des Symbols                        */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the EnterMarkerRectangle event that may be used to
    /// initiate custom action (post-processing), .
    /// </summary>
    protected virtual void OnEnterMarkerRectangle( int index )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( enterMarkerRectangle != null )
      {
        EnterMarkerRectangleEventArgs args = new EnterMarkerRectangleEventArgs( index );
        enterMarkerRectangle( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Löst das TheError Ereignis aus.                              */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Fehler-Code                                        */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Triggers the error event.
    /// </summary>
    /// <param name="errorCode">The error code.</param>
    protected virtual void OnTheError( ErrorCode errorCode )
    {
      /*************************************/
      /* Wer hört zu? Dann Ereignis senden */
      /*************************************/
      if ( errorHandler != null )
      {
        ErrorEventArgs args = new ErrorEventArgs( errorCode );
        errorHandler( this, args );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Erstellt die Textobjekte.                                    */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: keine                                              */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    private void InitializeTexts()
    {
      this.XTitleText = new TextDescriptor( this.Context );
      this.XTitleText.Text = TextShifter.ShiftCharacters( "", 1346417629 );
      this.XTitleText.SizingFactor = 60;
      this.XTitleText.MinFontSize = 10;
      this.XTitleText.MaxFontSize = 25;
      this.XTitleText.Anchor =  TextDescriptor.TextAnchor.CENTRAL;
      this.XNumbersText = new TextDescriptor( this.Context );
      this.XNumbersText.TextFrozen = true;
      this.XNumbersText.Anchor =  TextDescriptor.TextAnchor.Right;
      this.TitleText = new TextDescriptor( this.Context );
      this.TitleText.Text = TextShifter.ShiftCharacters( "", 1093503854 );
      this.TitleText.SizingFactor = 80;
      this.TitleText.MinFontSize = 10;
      this.TitleText.MaxFontSize = 30;
      this.TitleText.Anchor =  TextDescriptor.TextAnchor.CENTRAL;
      this.XUnitText = new TextDescriptor( this.Context );
      this.XUnitText.Text = "";
      this.XUnitText.Anchor =  TextDescriptor.TextAnchor.CENTRAL;
      this.LegendEntryText = new TextDescriptor( this.Context );
      this.LegendEntryText.TextFrozen = true;
      this.LegendEntryText.Anchor =  TextDescriptor.TextAnchor.Right;
      this.MarkerText = new TextDescriptor( this.Context );
      this.MarkerText.TextFrozen = true;
      this.MarkerText.Anchor =  TextDescriptor.TextAnchor.CENTRAL;
      this.InfoText = new TextDescriptor( this.Context );
      this.InfoText.TextFrozen = true;
      this.InfoText.BackgroundColor = Color.Black;
      this.InfoText.Anchor =  TextDescriptor.TextAnchor.CENTRAL;
      this.LegendText = new TextDescriptor( this.Context );
      if ( LicenseChecker.CheckLicense( DynaPlot.ComponentId ))
      {
        this.LegendText.BackgroundColor = Color.Black;
        this.LegendText.Text = "";
        this.LegendText.Orientation = 90;
        this.LegendText.FontName = "Arial Unicode MS";
      }
      this.YUnitTexts = new TextDescriptor[2];
      this.YUnitTexts[0] = new TextDescriptor( this.Context );
      this.YUnitTexts[0].Text = TextShifter.ShiftCharacters( "", 795526280 );
      this.YUnitTexts[0].Anchor =  TextDescriptor.TextAnchor.CENTRAL;
      this.YUnitTexts[1] = new TextDescriptor( this.Context );
      this.YUnitTexts[1].Text = TextShifter.ShiftCharacters( "", 820709520 );
      this.YUnitTexts[1].Anchor =  TextDescriptor.TextAnchor.CENTRAL;
      this.YNumbersTexts = new TextDescriptor[2];
      this.YNumbersTexts[0] = new TextDescriptor( this.Context );
      this.YNumbersTexts[0].TextFrozen = true;
      this.YNumbersTexts[0].Anchor =  TextDescriptor.TextAnchor.Right;
      this.YNumbersTexts[1] = new TextDescriptor( this.Context );
      this.YNumbersTexts[1].TextFrozen = true;
      this.YNumbersTexts[1].Anchor =  TextDescriptor.TextAnchor.Left;
      this.YTitleTexts = new TextDescriptor[2];
      this.YTitleTexts[0] = new TextDescriptor( this.Context );
      this.YTitleTexts[0].SizingFactor = 60;
      this.YTitleTexts[0].Text = "";
      this.YTitleTexts[0].Anchor =  TextDescriptor.TextAnchor.Left;
      this.YTitleTexts[0].Orientation = 90;
      this.YTitleTexts[1] = new TextDescriptor( this.Context );
      this.YTitleTexts[1].SizingFactor = 60;
      this.YTitleTexts[1].Text = "";
      this.YTitleTexts[1].Anchor =  TextDescriptor.TextAnchor.Left;
      this.YTitleTexts[1].Orientation = -90;
    }

    /*************************************************************************/
    /* Aufgabe: Positioniert bzw berechnet die Textobjekte neu.              */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Zielrechteck, vergrößerungsfaktor                  */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    private void LayoutTexts( Rectangle bounds, double scaleFactor )
    {
      //// a) Alle Textobjektkoordinaten neu berechnen (Reaktion auf Skalierung des Viewports):
      int width = Math.Min( bounds.Height, bounds.Width );
      this.XTitleText.UpdateFont( width, scaleFactor );
      this.XNumbersText.UpdateFont( width, scaleFactor );
      this.TitleText.UpdateFont( width, scaleFactor );
      this.XUnitText.UpdateFont( width, scaleFactor );
      this.LegendEntryText.UpdateFont( width, scaleFactor );
      this.MarkerText.UpdateFont( width, scaleFactor );
      this.InfoText.UpdateFont( width, scaleFactor );

      TextDescriptor[] ati = this.YUnitTexts;
      for ( int i = 0; i < ati.Length; i++ )
        ati[i].UpdateFont( width, scaleFactor );

      TextDescriptor[] atd = this.YTitleTexts;
      for ( int divisAxNum = 0; divisAxNum < 2; divisAxNum++ )
        atd[divisAxNum].UpdateFont( width, scaleFactor );

      TextDescriptor[] atvintAx = this.YNumbersTexts;
      for ( int vAxNum = 0; vAxNum < 2; vAxNum++ )
        atvintAx[vAxNum].UpdateFont( width, scaleFactor );

      this.markers.AdjustMarkers( width, scaleFactor );

      if ( LicenseChecker.CheckLicense( DynaPlot.ComponentId ))
      {
        this.LegendText.UpdateFont( width, scaleFactor );

        Color invertedCOlor = Color.FromArgb( 255, 128, 255 );
        int color = this.chart.Background.Color.ToArgb();
        int invertedColorValue = invertedCOlor.ToArgb();
        this.LegendText.TextColor = Color.FromArgb( -16777216 | color ^ invertedColorValue );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Zeigt die XML-Fehlernachricht bzw. löscht. Exception-Handling*/
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Grafik-Context, Rechteck, Fehlercode               */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    private void DrawError( Graphics graphics, Rectangle bounds, ErrorCode errorCode )
    {
      DrawingUtils.FillRectangle
        ( graphics, new SolidBrush( Color.White ), bounds );
      String errorText = Exception.ErrorMessage( errorCode );
      Font font = new Font( "Arial", 10 );
      SizeF size = DrawingUtils.MeasureMultilineText( graphics, errorText, font );
      int fenceWidth = bounds.Width - (int)size.Width;
      float left = bounds.Left + fenceWidth / 2;
      int top = bounds.Top;
      int height = bounds.Height;
      graphics.DrawString( errorText, font, new SolidBrush( Color.Black ), left, top + ( height - (int)size.Height ) / 2 );
      if ( this.lastError != errorCode )
      {
        this.lastError = errorCode;
        this.OnTheError( errorCode );
      }
    }

    /*************************************************************************/
    /* Aufgabe: Berechnet und zeichnet eine neue Graphik (OnPaint).          */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: true = Druckermodus, false = sonstiger Modus       */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    private void RenderPlot( bool printMode )
    {
      Graphics de = this.CreateGraphics();
      this.DrawPlot( de, printMode );
      this.OnDraw( de );
      de.Dispose();
    }

    /*************************************************************************/
    /* Aufgabe: Zeichnet aufs Printer-Device Context                         */
    /* Vorgehen: siehe unten                                                 */
    /* Übergabeparameter: Graphik-Objekt                                     */
    /* Rückgabewert: keine                                                   */
    /* Seiteneffekte: keine                                                  */
    /* Threadsicherheit: unsafe                                              */
    /* Letzte Änderung: 17-JUN-2005                                          */
    /*************************************************************************/
    /// <summary>
    /// Draws into a Printer device context.
    /// </summary>
    /// <param name="graphics">The graphics object to use for drawing (Printer).</param>
    public void Print( Graphics graphics )
    {
      this.DrawPlot( graphics, false );
      this.OnDraw( graphics );
    }
  }
}
