/*
 * Draws the parts of the plot beside the curves: tolerance ticks along a band line, images placed
 * in data coordinates, and the legend entries with their sample lines and point markers.
 * DrawBitmaps clips to the plot area and passes each visible image to DrawBitmap. DrawBitmap
 * either draws the image at its own pixel size when BitmapModeSwitch is on, or stretches it
 * between two transformed corners. The pixel-size branch reads lastX and lastY, which
 * HasUniformResolution sets, so their values come from its last call. DrawLegend lays out each
 * entry's bounds and hands line-and-marker samples to DrawCurve.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;
using DynaPlot.Text;
namespace DynaPlot
{
 public partial class DynaPlot : System.Windows.Forms.UserControl
 {
  /// <summary>
  /// Reads the band's points from tolPoints starting at offset nrTolPoints, clips each segment to
  /// rect and draws evenly spaced short ticks that all point to one side of the line.
  /// </summary>
  void DrawToleranceBand(int idx,Graphics gr,Rectangle rect,Point[] tolPoints,int nrTolPoints,int nrisolinephases,ToleranceType tolType,Pen pen)
  {
   const int maxTolCircleSize = 10;

   // Tick length is a tenth of the plot height, capped at 10 pixels: height 60 gives 6. A plot
   // under 10 pixels tall gives 0, and nothing is drawn.
   int tolCircleSize = this.plotArea.Height/10;
   if (tolCircleSize>maxTolCircleSize)
    tolCircleSize = maxTolCircleSize;

   if (tolCircleSize==0)
    return;

   int spacing = tolCircleSize;

   // nrisolinephases points make nrisolinephases-1 segments, so tolPoints must hold at least
   // nrTolPoints+nrisolinephases entries.
   for (int i=0;i<nrisolinephases-1;i++)
   {
    Point p1 = tolPoints[i+nrTolPoints];
    Point p2 = tolPoints[i+nrTolPoints+1];
    int a = p1.X;
    int b = p1.Y;
    int ox = p2.X;
    int oy = p2.Y;

    // Segments wholly outside rect are skipped; the clipped ends replace the originals so ticks
    // fall only inside.
    if (!LineClipper.ClipLine(ref a,ref b,ref ox,ref oy,rect.Left,rect.Right,rect.Bottom,rect.Top))
     continue;

    // The screen angle is negated because screen y grows downward, then turned a further 60
    // degrees. Upper and Outer bands add 180 degrees to face the other side, and each reversed
    // axis flips it again, so two reversed axes cancel out.
    double t = -Math.Atan2(oy-b,ox-a)-Math.PI/3;
    if (tolType==ToleranceType.Upper || tolType==ToleranceType.Outer)
     t+=Math.PI;

    if (this.YAxes[idx].From>this.YAxes[idx].To)
     t+=Math.PI;
    if (this.XAxis.From>this.XAxis.To)
     t+=Math.PI;

    int dowx = (int)(tolCircleSize*Math.Cos(t));
    int dowy = (int)(-tolCircleSize*Math.Sin(t));

    double dx = ox-a;
    double dy = oy-b;
    double sl = Math.Sqrt(dx*dx+dy*dy);
    // Tick count is the segment length over the spacing, rounded: length 35 with spacing 6 gives
    // 5.83+0.5, so 6 ticks. Segments shorter than half a spacing get none.
    int n = (int)(sl/spacing+0.5);
    if (n==0)
     continue;

    dx/=n;
    dy/=n;

    for (int k=0;k<n;k++)
    {
     // Each tick starts at the middle of one of the n equal pieces, so none sits on a segment end.
     int x = (int)(a+(k+0.5)*dx+0.5);
     int y = (int)(b+(k+0.5)*dy+0.5);
     DrawingUtils.DrawSegment(gr,pen,x,y,x+dowx,y+dowy);
    }
   }
  }

  /// <summary>
  /// Widens the passed-in bounds in place to cover each bitmap's extent; they are never narrowed.
  /// </summary>
  void ComputeDataRange(ref double minX,ref double maxX,ref double minY,ref double maxY)
  {
   for(int i=0;i<dataBitmaps.Count;i++)
   {
    DataBitmap b = dataBitmaps[i];
    Vector2D pos = b.GetResolution();
    b.LoadBitmap();
    Size sz = b.GetBitmapSize();

    double scalex = b.ResolutionX;
    double scaley = b.ResolutionY;

    // The position is in data units, as DrawBitmap places it; the pixel size becomes data units by
    // dividing by the resolution: position 10 and width 200 at resolution 10 span 10 to 30.
    double x0 = pos.X;
    double y0 = pos.Y;
    double x1 = pos.X+sz.Width/scalex;
    double y1 = pos.Y+sz.Height/scaley;

    if (x0<minX)
     minX=x0;
    if (y0<minY)
     minY=y0;
    if (x1>maxX)
     maxX=x1;
    if (y1>maxY)
     maxY=y1;
   }
  }

  void DrawBitmaps(Graphics gr)
  {
   if (dataBitmaps.Count==0)
    return;

   // The caller's clip is restored after the loop, so images cannot paint outside plotArea and
   // later drawing keeps its own clip.
   Region oldClip = gr.Clip;

   gr.Clip = new Region(plotArea);

   for(int i=0;i<dataBitmaps.Count;i++)
   {
    DataBitmap b = dataBitmaps[i];
    if (b.Visible.State)
     this.DrawBitmap(gr,b);
   }

   gr.Clip=oldClip;
  }

  /// <summary>
  /// True when every bitmap's resolution is within 0.1% of the first one's; an empty list or the
  /// switch being off counts as uniform and returns before lastX and lastY are set.
  /// </summary>
  bool HasUniformResolution()
  {
   if (dataBitmaps.Count==0)
    return true;
   if (!BitmapModeSwitch.IsOn())
    return true;

   DataBitmap first = dataBitmaps[0];
   double resX = first.ResolutionX;
   double resY = first.ResolutionY;
   // Data units per pixel: resolution 10 gives 0.1.
   this.lastX = 1.0/resX;
   this.lastY = 1.0/resY;

   for(int i=1;i<dataBitmaps.Count;i++)
   {
    DataBitmap s = dataBitmaps[i];
    if (Math.Abs(s.ResolutionX-resX)/resX>0.001)
     return false;
    if (Math.Abs(s.ResolutionY-resY)/resY>0.001)
     return false;
   }
   return true;
  }

  void DrawBitmap(Graphics gr,DataBitmap db)
  {
   double[] rX = new double[2];
   double[] rY = new double[2];
   Point[] p = new Point[2];
   int first;
   int last;

   Bitmap bm = db.LoadBitmap();
   if (bm==null)
    return;

   BoundingBox o = this.CreateRange(0);
   Size sz = db.GetBitmapSize();
   Vector2D pos = db.GetResolution();
   double resX = db.ResolutionX;
   double resY = db.ResolutionY;

   // Pixel-size mode: data point (0,0) is transformed to the screen and anchors the unscaled
   // image.
   if (BitmapModeSwitch.IsOn())
   {
    rX[0]=0;
    rY[0]=0;
    rX[1]=0;
    rY[1]=1;

    DrawingUtils.TransformPoints(plotArea,rX,rY,0,ref p,0,2,out first,out last,o,XAxis.ScaleType,YAxes[0].ScaleType,false,0,0);

    BoundingBox r = new BoundingBox(0,0,sz.Width,sz.Height);
    // Dividing by lastX and lastY turns the data-unit position into pixels; the box moves up by
    // its height because screen y grows downward.
    r = r+new Vector2D(pos.X/lastX,-sz.Height-pos.Y/lastY);
    // When the range's top is below its bottom, or its right is left of its left, the box shifts
    // back by the height or the width.
    if (o.top<o.bottom)
     r = r+new Vector2D(0,sz.Height);
    if (o.right<o.left)
     r = r+new Vector2D(-sz.Width,0);

    // The rectangle takes right and bottom as its width and height; only Left and Top reach
    // DrawImage.
    Rectangle rm = new Rectangle((int)r.left,(int)r.top,(int)r.right,(int)r.bottom);
    rm.Offset(p[0]);

    gr.DrawImage(bm,rm.Left,rm.Top);
   }
   else
   {
    // Data-unit box: position (10,0) with 200 by 100 pixels at resolution 10 spans x 10 to 30 and
    // y 0 to 10.
    BoundingBox r = new BoundingBox(pos.X,pos.Y+sz.Height/resY,pos.X+sz.Width/resX,pos.Y);

    rX[0]=r.left;
    rY[0]=r.bottom;
    rX[1]=r.right;
    rY[1]=r.top;

    DrawingUtils.TransformPoints(plotArea,rX,rY,0,ref p,0,2,out first,out last,o,XAxis.ScaleType,YAxes[0].ScaleType,false,0,0);

    Rectangle rm = new Rectangle(p[0],new Size(p[1].X-p[0].X,p[1].Y-p[0].Y));

    // The destination y works out to p[1].Y and the height to p[0].Y-p[1].Y, so the image spans
    // the two transformed corners.
    gr.DrawImage(bm,rm.Left,rm.Top+rm.Height,rm.Width,-rm.Height);
   }
  }

  void DrawLegend(Point[] points,byte[] index,Graphics gr)
  {
   Graphics g=gr;
   // A sample string is measured once in the entry font: its height sets the row height, and twice
   // its width sets the sample area.
   string s = TextShifter.ShiftCharacters("ꯅ",645770093);
   TextDescriptor t = this.LegendEntryText;

   SizeF size = DrawingUtils.MeasureMultilineText(g,s,t.Font);
   int spacingy=(int)size.Height;
   int spacingx=(int)size.Width;

   for(int i=0;i<legendEntries.Count;i++)
   {
    Point pos = points[i];
    // index maps layout slot i to an entry, so points and index both need at least
    // legendEntries.Count items.
    s = legendEntries[index[i]].GetName();

    size = DrawingUtils.MeasureMultilineText(gr,s,this.LegendEntryText.Font);

    // Width covers the label plus the sample area, less 2; height is one text line plus 1.
    Rectangle rc = new Rectangle(pos.X,pos.Y,(int)(size.Width+2*spacingx-2f),spacingy+1);
    legendEntries[index[i]].Bounds = rc;

    switch(legendEntries[index[i]].ItemType)
    {
     case LegendItemType.DataCurve:
      this.DrawCurve(gr,legendEntries[index[i]].dataCurve.Curve,rc,rc.Left+2*spacingx+1);
      break;

     case LegendItemType.DataBitmap:
      Bitmap bm = legendEntries[index[i]].dataBitmap.LoadBitmap();
      if (bm!=null)
       gr.DrawImage(bm,rc.Left,rc.Top,2*spacingx,rc.Height);
      // Bitmap entries draw their label here; curve entries get theirs from DrawCurve.
      this.LegendEntryText.Draw(rc.Left+2*spacingx+1,rc.Top,s,gr);
      break;

     case LegendItemType.ToleranceCurve:
      this.DrawCurve(gr,legendEntries[index[i]].toleranceCurve.Curve,rc,rc.Left+2*spacingx+1);
      break;
    }

    if (this.Legend.EnableSelection && this.legendEntries.LastHitIndex==i)
     this.DrawLegendSelection(i);
   }
  }

  /// <summary>
  /// Fills the sample area up to 2 pixels before legendOffsetX with the background, draws a line in
  /// the curve's color and dash pattern, then the marker at its center and the name at
  /// legendOffsetX.
  /// </summary>
  void DrawCurve(Graphics gr,Curve curve,Rectangle legendRectangle,int legendOffsetX)
  {
   LineStyle style = curve.GetLineStyle();

   Color nw = curve.GetColor();

   Pen pen = new Pen(nw);
   PenStyle.ApplyDashPattern(pen,style);

   Rectangle rcBack = new Rectangle(legendRectangle.Left,legendRectangle.Top,legendOffsetX-2-legendRectangle.Left,legendRectangle.Height);
   DrawingUtils.FillRectangle(gr,new SolidBrush(this.Layout.Background.Color),rcBack);

   int ymid = (legendRectangle.Top+legendRectangle.Bottom)/2;
   DrawingUtils.DrawSegment(gr,pen,legendRectangle.Left+1,ymid,legendOffsetX-3,ymid);

   // Marker size is half the row height minus 4: a 17-pixel row gives 4.
   int spacingy = legendRectangle.Height/2-4;
   Point center = new Point((legendRectangle.Left+legendOffsetX-3)/2,ymid);

   Pen pointPen = new Pen(nw);

   switch (curve.PointStyle)
   {
    case PointStyle.Dot:
     // A dot is written as one pixel into plotBitmap, not through gr, and only when the center
     // lies inside plotArea.
     if (this.plotArea.Contains(center))
      this.plotBitmap.SetPixel(center.X,center.Y,pointPen.Color);
     break;
    case PointStyle.Bullet:
     DrawingUtils.FillCircle(gr,pointPen,center,spacingy);
     break;
    case PointStyle.Circle:
     DrawingUtils.DrawCircle(gr,pointPen,center,spacingy);
     break;
    case PointStyle.Box:
     DrawingUtils.FillSquare(gr,pointPen,center,spacingy);
     break;
    case PointStyle.Square:
     DrawingUtils.DrawSquare(gr,pointPen,center,spacingy);
     break;
    case PointStyle.Triangle:
     DrawingUtils.DrawTriangleUp(gr,pointPen,center,spacingy);
     break;
    case PointStyle.InvertedTriangle:
     DrawingUtils.DrawTriangleDown(gr,pointPen,center,spacingy);
     break;
    case PointStyle.Diamond:
     DrawingUtils.DrawDiamond(gr,pointPen,center,spacingy+1);
     break;
    case PointStyle.Cross:
     DrawingUtils.DrawCross(gr,pointPen,center,3);
     break;
    case PointStyle.Star:
     DrawingUtils.DrawAsterisk(gr,pointPen,center,spacingy);
     break;
    case PointStyle.VerticalLine:
     DrawingUtils.DrawVerticalLine(gr,pointPen,center,spacingy);
     break;
    case PointStyle.HorizontalLine:
     DrawingUtils.DrawHorizontalLine(gr,pointPen,center,spacingy);
     break;
   }

   this.LegendEntryText.Draw(legendOffsetX,legendRectangle.Top,curve.Name,gr);
  }
 }
}
