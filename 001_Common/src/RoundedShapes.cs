/*
 * Draws rectangles with rounded corners, and circles, onto a System.Drawing Graphics, either as an
 * outline or filled with a linear gradient. A fill first paints the gradient into a small pattern
 * bitmap and wraps it in a TextureBrush. It then fills a polygon plus one quarter-circle wedge per
 * rounded corner. The GradientFill helpers shift the pattern so the tiled brush lines up with the
 * target rectangle. GetArc01 to GetArc04 and DrawArc01 to DrawArc04 each handle one corner,
 * numbered clockwise from the upper left, and the shapes join them in that order. A second set of
 * DrawArc overloads fills through a native brush handle via DrawPolygonWithPatternBrush and the
 * imported GDI functions.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Drawing;
using EvreRex.Common.Drawing;

internal static partial class RoundedShapes
{
    /// <summary>
    /// Native GDI Polygon outlines the cCount points with the pen selected into hdc and fills the
    /// inside with the brush selected into hdc.
    /// </summary>
    [DllImport("coredll.dll")]
    private static extern bool Polygon(IntPtr hdc, Point[] pPts, Int32 cCount);

    // Used to create a patterned brush for filling shapes.
    [DllImport("coredll.dll")]
    private static extern IntPtr CreatePatternBrush(IntPtr hbmp);

    // To create a colored pen.
    [DllImport("coredll.dll")]
    private static extern IntPtr CreatePen(
        int iStyle, int cWeight, RgbColor color);

    // To select a GDI object into a device context.
    [DllImport("coredll.dll")]
    private static extern IntPtr SelectObject(IntPtr hdc, IntPtr hgdiobj);

    // To delete a GDI object.
    [DllImport("coredll.dll")]
    private static extern bool DeleteObject(IntPtr hgdiobj);

    /// <summary>
    /// Outlines rect with all four corners rounded, through DrawCornerOutline. The radius is not
    /// clamped, so callers must keep it at most half the width and half the height, or the arcs of
    /// neighbouring corners overlap.
    /// </summary>
    public static void DrawRoundedBorder(Graphics graphics, Rectangle rect, int radius, Color color, float penWidth)
    {
        CornerFlags corner = CornerFlags.All;
        DrawCornerOutline(graphics, rect, radius, corner, color, penWidth);
    }

    /// <summary>
    /// Builds one closed outline clockwise from the upper left. Each corner flagged in corner adds
    /// radius + 1 arc points from GetArc01 to GetArc04, and each other corner adds just the
    /// rectangle corner. DrawPolygon then joins consecutive points and closes the last back to the
    /// first. Example: rect (0, 0, 100, 50) with radius 10 runs (0, 10) to (10, 0), (90, 0) to
    /// (100, 10), (100, 40) to (90, 50), then (10, 50) to (0, 40).
    /// </summary>
    public static void DrawCornerOutline(Graphics graphics, Rectangle rect, int radius, CornerFlags corner, Color color, float penWidth)
    {
        // The four blocks below must append in clockwise order, so the straight edges DrawPolygon
        // draws between them become the sides of the rectangle.
        List<Point> points = new List<Point>();
        
        // upper left corner
        if ((corner & CornerFlags.UpperLeft) == CornerFlags.UpperLeft)
        {
            // The origin is the top-left of the corner's radius square. With radius 0 the arc is
            // the single corner point, and a negative radius adds no points at all.
            List<Point> upperLeft = GetArc01(new Point(rect.X, rect.Y), radius);
            points.AddRange(upperLeft);
        }
        else
        {
            points.Add(new Point(rect.X, rect.Y));
        }

        // upper right corner
        if ((corner & CornerFlags.UpperRight) == CornerFlags.UpperRight)
        {
            // The origin is the point where the top edge meets the rounded part, so the arc runs
            // from (right - radius, top) down to (right, top + radius).
            List<Point> points02 = GetArc02(new Point(rect.X + rect.Width - radius, rect.Y), radius);
            points.AddRange(points02);
        }
        else
        {
            points.Add(new Point(rect.X + rect.Width, rect.Y));
        }

        // bottom right corner
        if ((corner & CornerFlags.BottomRight) == CornerFlags.BottomRight)
        {
            // The origin is the top-left of the lower-right radius square. The arc runs from
            // (right, bottom - radius) round to (right - radius, bottom).
            List<Point> points03 = GetArc03(new Point(rect.X + rect.Width - radius, rect.Y + rect.Height - radius), radius);
            points.AddRange(points03);
        }
        else
        {
            points.Add(new Point(rect.X + rect.Width, rect.Y + rect.Height));
        }

        // bottom left corner
        if ((corner & CornerFlags.BottomLeft) == CornerFlags.BottomLeft)
        {
            // Runs from (left + radius, bottom) to (left, bottom - radius). DrawPolygon joins that
            // last point back to the first upper-left point, which closes the left side.
            List<Point> points04 = GetArc04(new Point(rect.X, rect.Y + rect.Height - radius), radius);
            points.AddRange(points04);
        }
        else
        {
            points.Add(new Point(rect.X, rect.Y + rect.Height));
        }

        Point[] p = points.ToArray();

        // penWidth is used as given. GDI+ centres a wide pen on the path, so half of its width
        // falls outside rect.
        using (Pen pen = new Pen(color, penWidth))
        {
            graphics.DrawPolygon(pen, p);
        }
    }

    /// <summary>
    /// Fills with all corners rounded and a top-to-bottom gradient, through
    /// FillRoundedGradientCore.
    /// </summary>
    public static void FillRoundedGradient(Graphics graphics, Rectangle rect, int radius, InkColor color, Color borderColor, float penWidth)
    {
        CornerFlags corner = CornerFlags.All;
        GradientFillDirection fillDirection = GradientFillDirection.TopToBottom;
        FillRoundedGradientCore(graphics, rect, radius, corner, color, borderColor, penWidth, fillDirection);
    }

    /// <summary>
    /// Same as FillRoundedGradient, but with the caller's gradient direction.
    /// </summary>
    public static void FillRoundedGradientDirected(Graphics graphics, Rectangle rect, int radius, InkColor color, Color borderColor, float penWidth, GradientFillDirection fillDirection)
    {
        CornerFlags corner = CornerFlags.All;
        FillRoundedGradientCore(graphics, rect, radius, corner, color, borderColor, penWidth, fillDirection);
    }

    /// <summary>
    /// Fills rect in two parts with one tiled gradient brush. First comes a polygon that leaves out
    /// a square of side arcSize at each rounded corner. Then DrawArc01 to DrawArc04 paint a
    /// quarter-circle wedge into each of those squares. The straight border lines are drawn last as
    /// four separate segments, so they meet the arc strokes drawn by the wedge helpers instead of
    /// cutting across the corner squares.
    /// </summary>
    public static void FillRoundedGradientCore(Graphics graphics, Rectangle rect, int radius, CornerFlags corner, InkColor color, Color borderColor, float penWidth, GradientFillDirection fillDirection)
    {
        // An empty rect returns before any work. Below, a zero size would reach the Bitmap
        // constructor and the % rect.Height and % rect.Width steps in the gradient helpers.
        if (rect.Height < 1 || rect.Width < 1)
        {
            return;
        }

        // The pattern only has to vary along the gradient. A top-to-bottom fill needs a
        // 1-pixel-wide column of rect.Height rows, a left-to-right fill a 1-pixel-high row of
        // rect.Width columns, and the TextureBrush repeats it across the rest. Any other direction
        // value keeps the full rect size.
        int patternWidth = fillDirection == GradientFillDirection.TopToBottom ? 1 : rect.Width;
        int patternHeight = fillDirection == GradientFillDirection.LeftToRight ? 1 : rect.Height;
        // The corner size is clamped so two corners never overlap along a side. Example: radius 20
        // on a 30-pixel-high rect gives size 40 > 30, so arcSize becomes 15. When both sides are
        // too small, the smaller of the two halves is kept.
        int size = radius * 2;
        int arcSize = radius;
        if (size > rect.Height)
        {
            arcSize = rect.Height / 2;
        }
        if (size > rect.Width)
        {
            arcSize = Math.Min(arcSize, rect.Width / 2);
        }

        // build pattern
        using (Bitmap bitmap = new Bitmap(patternWidth, patternHeight))
        {
            // Everything drawn through patternGraphics goes into the bitmap, whose pixel (0, 0) is
            // placed at the origin of graphics when the TextureBrush tiles it.
            using (Graphics patternGraphics = Graphics.FromImage(bitmap))
            {
                // Set when there is no usable colour pair. It suppresses every FillPolygon call
                // below and in DrawArc01 to DrawArc04, leaving only the border strokes.
                bool gradientFillIsComplete = false;
                // If Color2 or Color3 is Empty, Color1 and Color4 form a two-colour gradient,
                // unless either of them is Empty or Transparent, in which case nothing is filled.
                // Only when both Color2 and Color3 are set is the four-colour helper used.
                if (color.Color2 == Color.Empty || color.Color3 == Color.Empty)
                {
                    if (color.Color1 == Color.Empty || color.Color1.Equals(Color.Transparent) || color.Color4 == Color.Empty || color.Color4.Equals(Color.Transparent))
                    {
                        gradientFillIsComplete = true;  // the screen backcolor will be the fill color
                    }
                    else
                    {
                        GradientFill2Color(patternGraphics, rect, color, fillDirection);  // two color gradient
                    }
                }
                else
                {
                    GradientFill4Color(patternGraphics, rect, color, fillDirection); // four color gradient
                }
                
                // add borders to pattern
                List<Point> points = new List<Point>();
                // Point is a struct, so each Add stores a copy and this one variable can be
                // reassigned for every vertex.
                Point point = new Point();

                // A rounded upper-left corner adds three vertices around the inside of its arcSize
                // square: (left, top + arcSize), the square's inner corner, then (left + arcSize,
                // top). The other corners follow the same pattern clockwise. Example: rect (0, 0,
                // 100, 40) with arcSize 10 starts (0, 10), (10, 10), (10, 0), (90, 0), (90, 10),
                // (100, 10).
                if ((corner & CornerFlags.UpperLeft) == CornerFlags.UpperLeft)
                {
                    point.X = rect.X;
                    point.Y = rect.Y + arcSize;
                    points.Add(point);

                    point.X = rect.X + arcSize;
                    point.Y = rect.Y + arcSize;
                    points.Add(point);

                    point.X = rect.X + arcSize;
                    point.Y = rect.Y;
                    points.Add(point);
                }
                else
                {
                    // Without rounding, the single rect corner replaces the three notch vertices,
                    // and no wedge is drawn at that corner later.
                    points.Add(new Point(rect.X, rect.Y));
                }

                if ((corner & CornerFlags.UpperRight) == CornerFlags.UpperRight)
                {
                    point.X = rect.X + rect.Width - arcSize;
                    point.Y = rect.Y;
                    points.Add(point);

                    point.X = rect.X + rect.Width - arcSize;
                    point.Y = rect.Y + arcSize;
                    points.Add(point);

                    point.X = rect.X + rect.Width;
                    point.Y = rect.Y + arcSize;
                    points.Add(point);
                }
                else
                {
                    points.Add(new Point(rect.X + rect.Width, rect.Y));
                }

                if ((corner & CornerFlags.BottomRight) == CornerFlags.BottomRight)
                {
                    point.X = rect.X + rect.Width;
                    point.Y = rect.Y + rect.Height - arcSize;
                    points.Add(point);

                    point.X = rect.X + rect.Width - arcSize;
                    point.Y = rect.Y + rect.Height - arcSize;
                    points.Add(point);

                    point.X = rect.X + rect.Width - arcSize;
                    point.Y = rect.Y + rect.Height;
                    points.Add(point);
                }
                else
                {
                    points.Add(new Point(rect.X + rect.Width, rect.Y + rect.Height));
                }

                if ((corner & CornerFlags.BottomLeft) == CornerFlags.BottomLeft)
                {
                    point.X = rect.X + arcSize;
                    point.Y = rect.Y + rect.Height;
                    points.Add(point);

                    point.X = rect.X + arcSize;
                    point.Y = rect.Y + rect.Height - arcSize;
                    points.Add(point);

                    point.X = rect.X;
                    point.Y = rect.Y + rect.Height - arcSize;
                    points.Add(point);
                }
                else
                {
                    points.Add(new Point(rect.X, rect.Y + rect.Height));
                }

                Point[] linePoints = points.ToArray();

                // TextureBrush tiles the bitmap from the coordinate origin of graphics, not from
                // rect, which is why the gradient helpers shift the pattern by rect's position.
                using (TextureBrush textureBrush = new TextureBrush(bitmap))
                {
                    if (gradientFillIsComplete == false)
                    {
                        // fill round rect
                        graphics.FillPolygon(textureBrush, linePoints);
                    }

                    // draw the rounded corners
                    if ((corner & CornerFlags.UpperLeft) == CornerFlags.UpperLeft)
                    {
                        // Each corner box is the arcSize square at the matching corner of rect,
                        // the same square the polygon left out, so wedge and polygon meet along
                        // the square's two inner edges.
                        DrawArc01(graphics, new Rectangle(rect.X, rect.Y, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                    }
                    if ((corner & CornerFlags.UpperRight) == CornerFlags.UpperRight)
                    {
                        // The upper-right box starts arcSize to the left of the right edge. The
                        // boxes below are placed the same way from the right and bottom edges.
                        DrawArc02(graphics, new Rectangle(rect.X + rect.Width - arcSize, rect.Y, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                    }
                    if ((corner & CornerFlags.BottomRight) == CornerFlags.BottomRight)
                    {
                        DrawArc03(graphics, new Rectangle(rect.X + rect.Width - arcSize, rect.Y + rect.Height - arcSize, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                    }
                    if ((corner & CornerFlags.BottomLeft) == CornerFlags.BottomLeft)
                    {
                        DrawArc04(graphics, new Rectangle(rect.X, rect.Y + rect.Height - arcSize, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                    }
                }

                // draw lines
                Color noBorder = Color.Transparent;
                // Straight edges are stroked only for a border colour that is neither Transparent
                // nor Empty. The arc strokes were already decided inside DrawArc01 to DrawArc04,
                // which test for Transparent alone.
                if (noBorder.Equals(borderColor) == false && borderColor != Color.Empty)
                {
                    // draw the line borders
                    using (Pen pen = new Pen(borderColor, penWidth))
                    {
                        // The vertex list is reused for segment endpoints. Each corner adds the
                        // end of one side and the start of the next, and the upper-left corner is
                        // split between the first and last entries. So the list always holds
                        // exactly eight points, four pairs.
                        points.Clear();
                        if ((corner & CornerFlags.UpperLeft) == CornerFlags.UpperLeft)
                        {
                            point.X = rect.X + arcSize;
                            point.Y = rect.Y;
                            points.Add(point);
                        }
                        else
                        {
                            points.Add(new Point(rect.X, rect.Y));
                        }

                        if ((corner & CornerFlags.UpperRight) == CornerFlags.UpperRight)
                        {
                            point.X = rect.X + rect.Width - arcSize;
                            point.Y = rect.Y;
                            points.Add(point);

                            point.X = rect.X + rect.Width;
                            point.Y = rect.Y + arcSize;
                            points.Add(point);
                        }
                        else
                        {
                            // An unrounded corner adds its point twice so the pairing still holds:
                            // one copy ends the top side and the other starts the right side.
                            points.Add(new Point(rect.X + rect.Width, rect.Y));
                            points.Add(new Point(rect.X + rect.Width, rect.Y));
                        }

                        if ((corner & CornerFlags.BottomRight) == CornerFlags.BottomRight)
                        {
                            point.X = rect.X + rect.Width;
                            point.Y = rect.Y + rect.Height - arcSize;
                            points.Add(point);

                            point.X = rect.X + rect.Width - arcSize;
                            point.Y = rect.Y + rect.Height;
                            points.Add(point);
                        }
                        else
                        {
                            points.Add(new Point(rect.X + rect.Width, rect.Y + rect.Height));
                            points.Add(new Point(rect.X + rect.Width, rect.Y + rect.Height));
                        }

                        if ((corner & CornerFlags.BottomLeft) == CornerFlags.BottomLeft)
                        {
                            point.X = rect.X + arcSize;
                            point.Y = rect.Y + rect.Height;
                            points.Add(point);

                            point.X = rect.X;
                            point.Y = rect.Y + rect.Height - arcSize;
                            points.Add(point);
                        }
                        else
                        {
                            points.Add(new Point(rect.X, rect.Y + rect.Height));
                            points.Add(new Point(rect.X, rect.Y + rect.Height));
                        }

                        // Closes the left side by pairing with the second point from the
                        // bottom-left corner.
                        if ((corner & CornerFlags.UpperLeft) == CornerFlags.UpperLeft)
                        {
                            point.X = rect.X;
                            point.Y = rect.Y + arcSize;
                            points.Add(point);
                        }
                        else
                        {
                            points.Add(new Point(rect.X, rect.Y));
                        }

                        // Draws pairs (0,1), (2,3), (4,5), (6,7): the top, right, bottom and left
                        // sides. Example: arcSize 10 on (0, 0, 100, 40) gives (10,0)-(90,0),
                        // (100,10)-(100,30), (90,40)-(10,40) and (0,30)-(0,10).
                        for (int i = 0; i < points.Count / 2; i++)
                        {
                            Point p1 = points[i * 2];
                            Point p2 = points[(i * 2) + 1];
                            graphics.DrawLine(pen, p1.X, p1.Y, p2.X, p2.Y);
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Fills a single polygon whose rounded corners are the GetArc01 to GetArc04 point runs, so the
    /// curve and the straight sides form one path that is filled and outlined in one call each.
    /// Radius is used as given, so it must not exceed half of rect's width or height, and rect
    /// needs a positive size for the pattern bitmap. The colour rule here tests only for Empty, so
    /// a Transparent Color1 or Color4 still builds a two-colour gradient.
    /// </summary>
    public static void FillRoundedGradientPolygon(Graphics graphics, Rectangle rect, int radius, CornerFlags corner, InkColor color, Color borderColor, float penWidth, GradientFillDirection fillDirection)
    {
        // Pattern sizing follows the same rule as in FillRoundedGradientCore.
        int patternWidth = fillDirection == GradientFillDirection.TopToBottom ? 1 : rect.Width;
        int patternHeight = fillDirection == GradientFillDirection.LeftToRight ? 1 : rect.Height;

        // build pattern
        using (Bitmap bitmap = new Bitmap(patternWidth, patternHeight))
        {
            using (Graphics patternGraphics = Graphics.FromImage(bitmap))
            {
                bool gradientFillIsComplete = false;
                if (color.Color2 == Color.Empty || color.Color3 == Color.Empty)
                {
                    if (color.Color1 == Color.Empty || color.Color4 == Color.Empty)
                    {
                        gradientFillIsComplete = true;  // the screen backcolor will be the fill color
                    }
                    else
                    {
                        GradientFill2Color(patternGraphics, rect, color, fillDirection);  // two color gradient
                    }
                }
                else
                {
                    GradientFill4Color(patternGraphics, rect, color, fillDirection); // four color gradient
                }
                                    
                // add borders to pattern
                List<Point> points = new List<Point>();
                if ((corner & CornerFlags.UpperLeft) == CornerFlags.UpperLeft)
                {
                    // Uses the same clockwise arc sequence as DrawCornerOutline, so the fill and
                    // the border share one point array.
                    List<Point> points01 = GetArc01(new Point(rect.X, rect.Y), radius);
                    points.AddRange(points01);
                }
                else
                {
                    points.Add(new Point(rect.X, rect.Y));
                }

                if ((corner & CornerFlags.UpperRight) == CornerFlags.UpperRight)
                {
                    List<Point> points02 = GetArc02(new Point(rect.X + rect.Width - radius, rect.Y), radius);
                    points.AddRange(points02);
                }
                else
                {
                    points.Add(new Point(rect.X + rect.Width, rect.Y));
                }

                if ((corner & CornerFlags.BottomRight) == CornerFlags.BottomRight)
                {
                    List<Point> points03 = GetArc03(new Point(rect.X + rect.Width - radius, rect.Y + rect.Height - radius), radius);
                    points.AddRange(points03);
                }
                else
                {
                    points.Add(new Point(rect.X + rect.Width, rect.Y + rect.Height));
                }

                if ((corner & CornerFlags.BottomLeft) == CornerFlags.BottomLeft)
                {
                    List<Point> points04 = GetArc04(new Point(rect.X, rect.Y + rect.Height - radius), radius);
                    points.AddRange(points04);
                }
                else
                {
                    points.Add(new Point(rect.X, rect.Y + rect.Height));
                }

                Point[] linePoints = points.ToArray();

                using (TextureBrush textureBrush = new TextureBrush(bitmap))
                {
                    if (gradientFillIsComplete == false)
                    {
                        // fill round rect
                        graphics.FillPolygon(textureBrush, linePoints);
                    }

                    // draw border
                    if (Color.Transparent.Equals(borderColor) == false)
                    {
                        // The border is stroked after the fill, so the fill cannot paint over the
                        // inner half of the pen. It is skipped only for Transparent.
                        using (Pen pen = new Pen(borderColor, penWidth))
                        {
                            graphics.DrawPolygon(pen, linePoints);
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Fills points through native GDI with the caller's brush handle. A pen of style 5 is created
    /// so Polygon paints no outline, and both objects are selected into the HDC taken from
    /// graphics. The previous objects are restored before the HDC is released. The brush stays
    /// owned by the caller, and only the pen made here is deleted. Between GetHdc and ReleaseHdc,
    /// graphics must not be used for GDI+ drawing.
    /// </summary>
    private static void DrawPolygonWithPatternBrush(Graphics graphics, IntPtr brush, Point[] points)
    {
        IntPtr myPen = CreatePen(5 /*PS_NULL*/, 1, RgbColor.CreateDefault());

        IntPtr hdc = graphics.GetHdc();
        IntPtr hpenOld = SelectObject(hdc, brush);
        IntPtr hNullPenOld = SelectObject(hdc, myPen);
        Polygon(hdc, points, points.Length);

        // Restoring first means the pen is no longer selected into the device context when
        // DeleteObject runs below.
        SelectObject(hdc, hpenOld);
        SelectObject(hdc, hNullPenOld);

        graphics.ReleaseHdc(hdc);
        DeleteObject(myPen);
    }

    #region "helpers"

    /// <summary>
    /// Paints the Color1-to-Color4 gradient into the pattern twice, back to back, shifted by rect's
    /// position modulo its size, so the start of the gradient tiles onto rect's top or left edge.
    /// Example: rect.Y 50 with height 30 gives offset 20, and the fills cover y -10 to 20 and 20 to
    /// 50. Pattern row 20, which tiles onto screen row 50, is where Color1 begins, and rows 0 to 19
    /// hold the tail of the first copy.
    /// </summary>
    private static void GradientFill2Color(Graphics g, Rectangle rect, InkColor color, GradientFillDirection fillDirection)
    {
            int fillDir;
            // Gives 1 for TopToBottom and 0 otherwise, cast to GradientFill.FillDirection, so
            // these numbers must match that enum's members.
            if (fillDirection == GradientFillDirection.TopToBottom)
            {
                fillDir = 1;
            }
            else
            {
                fillDir = 0;
            }
            GradientFill.FillDirection direction = (GradientFill.FillDirection)fillDir;
            Rectangle rect02;
            if (fillDirection == GradientFillDirection.TopToBottom)
            {
                int offsetYTop1;
                // Both branches leave offsetYTop1 equal to rect.Y % rect.Height.
                if (rect.Y % rect.Height == 0)
                {
                    offsetYTop1 = 0;
                }
                else
                {
                    offsetYTop1 = rect.Y % rect.Height;
                }

                // The first copy starts one full height above the bitmap, moved down by the
                // offset, so only its lower part lands inside the bitmap.
                rect02 = new Rectangle(0, -rect.Height + offsetYTop1, rect.Width, rect.Height);
            }
            else
            {
                int offsetXLeft1;
                if (rect.X % rect.Width == 0)
                {
                    offsetXLeft1 = 0;
                }
                else
                {
                    offsetXLeft1 = rect.X % rect.Width;
                }

                rect02 = new Rectangle(-rect.Width + offsetXLeft1, 0, rect.Width, rect.Height);
            }
            GradientFill.Fill(g, rect02, color.Color1, color.Color4, direction);

            if (fillDirection == GradientFillDirection.TopToBottom)
            {
                // The second copy starts directly below the first, at the offset row.
                rect02.Offset(0, rect.Height);
            }
            else
            {
                rect02.Offset(rect.Width, 0);
            }
            GradientFill.Fill(g, rect02, color.Color1, color.Color4, direction);
    }

    /// <summary>
    /// Chooses the vertical or horizontal four-colour split. Any direction other than TopToBottom
    /// is filled horizontally.
    /// </summary>
    private static void GradientFill4Color(Graphics g, Rectangle rect, InkColor color, GradientFillDirection fillDirection)
    {
        if (fillDirection == GradientFillDirection.TopToBottom)
        {
            // fill vertically with four colors
            GradientFill4ColorVert(g, rect, color);
        }
        else
        {
            // fill horizontally with four colors
            GradientFill4ColorHoriz(g, rect, color);
        }
    }

    /// <summary>
    /// Uses the same alignment scheme as GradientFill2Color, but each copy has two bands: Color1 to
    /// Color2 over the first half of the width and Color3 to Color4 over the rest. Integer division
    /// gives an odd width's extra pixel to the second band; width 31 splits 15 and 16. The four
    /// Fill calls lay the two copies end to end, starting at -rect.Width + offset.
    /// </summary>
    private static void GradientFill4ColorHoriz(Graphics g, Rectangle rect, InkColor color)
    {
        int offsetXLeft1;
        if (rect.X % rect.Width == 0)
        {
            offsetXLeft1 = 0;
        }
        else
        {
            offsetXLeft1 = rect.X % rect.Width;
        }
        int widthOne = (int)(rect.Width / 2);
        int widthTwo = rect.Width - widthOne;

        Rectangle rect02 = new Rectangle(-rect.Width + offsetXLeft1, 0, widthOne, rect.Height);
        GradientFill.Fill(g, rect02, color.Color1, color.Color2, GradientFill.FillDirection.LeftToRight);

        rect02.Offset(widthOne, 0);
        rect02.Width = widthTwo;
        GradientFill.Fill(g, rect02, color.Color3, color.Color4, GradientFill.FillDirection.LeftToRight);

        // The second copy begins exactly one width after the first, at the offset column, which
        // tiles onto rect.X.
        rect02.Offset(widthTwo, 0);
        rect02.Width = widthOne;
        GradientFill.Fill(g, rect02, color.Color1, color.Color2, GradientFill.FillDirection.LeftToRight);

        rect02.Offset(widthOne, 0);
        rect02.Width = widthTwo;
        GradientFill.Fill(g, rect02, color.Color3, color.Color4, GradientFill.FillDirection.LeftToRight);
    }

    /// <summary>
    /// Works like GradientFill4ColorHoriz but down the height. Example: height 20 at rect.Y 30
    /// gives offset 10, and bands cover -10 to 0, 0 to 10, 10 to 20 and 20 to 30. Bitmap row 10,
    /// which tiles onto screen row 30, starts the Color1 band.
    /// </summary>
    private static void GradientFill4ColorVert(Graphics g, Rectangle rect, InkColor color)
    {
        int offsetYTop1;
        if (rect.Y % rect.Height == 0)
        {
            offsetYTop1 = 0;
        }
        else
        {
            offsetYTop1 = rect.Y % rect.Height;
        }
        int heightOne = (int)(rect.Height / 2);
        int heightTwo = rect.Height - heightOne;

        Rectangle rect02 = new Rectangle(0, -rect.Height + offsetYTop1, rect.Width, heightOne);
        GradientFill.Fill(g, rect02, color.Color1, color.Color2, GradientFill.FillDirection.TopToBottom);

        rect02.Offset(0, heightOne);
        rect02.Height = heightTwo;
        GradientFill.Fill(g, rect02, color.Color3, color.Color4, GradientFill.FillDirection.TopToBottom);

        rect02.Offset(0, heightTwo);
        rect02.Height = heightOne;
        GradientFill.Fill(g, rect02, color.Color1, color.Color2, GradientFill.FillDirection.TopToBottom);

        rect02.Offset(0, heightOne);
        rect02.Height = heightTwo;
        GradientFill.Fill(g, rect02, color.Color3, color.Color4, GradientFill.FillDirection.TopToBottom);
    }

    /// <summary>
    /// Returns radius + 1 points, one per column, of the upper-left quarter circle inside the
    /// radius square at origin, from (origin.X, origin.Y + radius) to (origin.X + radius,
    /// origin.Y). Example radius 2 at (0, 0): (0, 2), (1, 0), (2, 0), since round(sqrt(3)) is 2.
    /// </summary>
    private static List<Point> GetArc01(Point origin, int radius)
    {
        List<Point> points = new List<Point>();

        Point point;
        point = new Point();
        for (int i = 0; i <= radius; i++)
        {
            int adjI = radius - i;
            // adjI is the distance from the circle centre's column at origin.X + radius, so the
            // first point is level with the centre and the last is at the top.
            int outer = (int)Math.Round(Math.Sqrt((radius * radius) - (adjI * adjI)), 0);
            point.X = i + origin.X;
            point.Y = radius - outer + origin.Y;
            points.Add(point);
        }

        return points;
    }

    /// <summary>
    /// Upper-right quarter, centre at (origin.X, origin.Y + radius), stepping right from (origin.X,
    /// origin.Y) to (origin.X + radius, origin.Y + radius). Example radius 2: (0, 0), (1, 0), (2,
    /// 2).
    /// </summary>
    private static List<Point> GetArc02(Point origin, int radius)
    {
        List<Point> points = new List<Point>();

        Point point;
        point = new Point();
        for (int i = 0; i <= radius; i++)
        {
            int outer = (int)Math.Round(Math.Sqrt((radius * radius) - (i * i)), 0);
            point.X = i + origin.X;
            point.Y = radius - outer + origin.Y;
            points.Add(point);
        }

        return points;
    }

    /// <summary>
    /// Lower-right quarter, centred on origin. It walks right to left from (origin.X + radius,
    /// origin.Y) to (origin.X, origin.Y + radius), so it continues clockwise from GetArc02. Example
    /// radius 2: (2, 0), (1, 2), (0, 2).
    /// </summary>
    private static List<Point> GetArc03(Point origin, int radius)
    {
        List<Point> points = new List<Point>();

        Point point;
        point = new Point();
        for (int i = radius; i >= 0; i--)
        {
            int outer = (int)Math.Round(Math.Sqrt((radius * radius) - (i * i)), 0);
            point.X = i + origin.X;
            point.Y = outer + origin.Y;
            points.Add(point);
        }

        return points;
    }

    /// <summary>
    /// Lower-left quarter, centre at (origin.X + radius, origin.Y), walking from (origin.X +
    /// radius, origin.Y + radius) left and up to (origin.X, origin.Y). Example radius 2: (2, 2),
    /// (1, 2), (0, 0).
    /// </summary>
    private static List<Point> GetArc04(Point origin, int radius)
    {
        List<Point> points = new List<Point>();

        Point point;
        point = new Point();
        for (int i = radius; i >= 0; i--)
        {
            int adjI = radius - i;
            int outer = (int)Math.Round(Math.Sqrt((radius * radius) - (adjI * adjI)), 0);
            point.X = i + origin.X;
            point.Y = outer + origin.Y;
            points.Add(point);
        }

        return points;
    }

    /// <summary>
    /// Fills a circle of diameter 2 × arcSize, where arcSize is half the shorter side, placed at
    /// rect's upper-left. It is drawn as four quarter wedges whose boxes meet at (rect.X + arcSize,
    /// rect.Y + arcSize), so no centre polygon is needed. Example: 40 wide by 30 high gives arcSize
    /// 15 and a 30-pixel circle at the left, while the pattern is still sized from the full rect.
    /// </summary>
    public static void FillCircularGradient(Graphics graphics, Rectangle rect, InkColor color, Color borderColor, float penWidth, GradientFillDirection fillDirection)
    {
        int patternWidth = fillDirection == GradientFillDirection.TopToBottom ? 1 : rect.Width;
        int patternHeight = fillDirection == GradientFillDirection.LeftToRight ? 1 : rect.Height;

        // build pattern
        using (Bitmap bitmap = new Bitmap(patternWidth, patternHeight))
        {
            using (Graphics patternGraphics = Graphics.FromImage(bitmap))
            {
                bool gradientFillIsComplete = false;
                if (color.Color2 == Color.Empty || color.Color3 == Color.Empty)
                {
                    if (color.Color1 == Color.Empty || color.Color4 == Color.Empty)
                    {
                        gradientFillIsComplete = true;  // the screen backcolor will be the fill color
                    }
                    else
                    {
                        GradientFill2Color(patternGraphics, rect, color, fillDirection);  // two color gradient
                    }
                }
                else
                {
                    GradientFill4Color(patternGraphics, rect, color, fillDirection); // four color gradient
                }

                int arcSize;
                // Integer halving drops an odd pixel: a 31-pixel side gives arcSize 15 and a
                // 30-pixel circle.
                if (rect.Height <= rect.Width)
                {
                    arcSize = (int)(rect.Height / 2);
                }
                else
                {
                    arcSize = (int)(rect.Width / 2);
                }

                using (TextureBrush textureBrush = new TextureBrush(bitmap))
                {
                    // draw the rounded corners
                    DrawArc01(graphics, new Rectangle(rect.X, rect.Y, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                    DrawArc02(graphics, new Rectangle(rect.X + arcSize, rect.Y, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                    DrawArc03(graphics, new Rectangle(rect.X + arcSize, rect.Y + arcSize, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                    DrawArc04(graphics, new Rectangle(rect.X, rect.Y + arcSize, arcSize, arcSize), textureBrush, borderColor, penWidth, gradientFillIsComplete);
                }
            }
        }
    }

    /// <summary>
    /// Fills and strokes the upper-left quarter circle in rect, with the shorter side as radius.
    /// The arc runs from (rect.X, rect.Y + arcSize) to (rect.X + arcSize, rect.Y). The centre, the
    /// box's lower-right corner, is appended so FillPolygon paints a pie wedge. Example arcSize 3:
    /// (0,3), (1,1), (2,0), (3,0), then centre (3,3).
    /// </summary>
    private static void DrawArc01(Graphics graphics, Rectangle rect, TextureBrush textureBrush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();
        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = -arcSize; i <= 0; i++)
        {
            point.X = rect.X + i + arcSize;
            // i stays between -arcSize and 0, so i * i never exceeds arcSize * arcSize and the
            // square root is of a non-negative number.
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + arcSize - inversedHeight;
            points.Add(point);
        }

        point.X = rect.X + arcSize;
        point.Y = rect.Y + arcSize;
        points.Add(point);

        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            graphics.FillPolygon(textureBrush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        // Dropping the centre leaves only the curve, so the stroke follows the arc and not the two
        // radii.
        linePoints = points.ToArray();

        // A zero arcSize leaves a single point, and the length test skips the stroke, since
        // DrawLines needs at least two points.
        if (Color.Transparent.Equals(borderColor) == false && linePoints.Length > 1)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }

    /// <summary>
    /// Builds the same wedge as the TextureBrush overload, but fills through
    /// DrawPolygonWithPatternBrush with a native brush handle. With a non-Transparent border the
    /// box's shorter side must be at least 1, because DrawLines gets the points without a count
    /// test.
    /// </summary>
    private static void DrawArc01(Graphics graphics, Rectangle rect, IntPtr brush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();
        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = -arcSize; i <= 0; i++)
        {
            point.X = rect.X + i + arcSize;
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + arcSize - inversedHeight;
            points.Add(point);
        }

        point.X = rect.X + arcSize;
        point.Y = rect.Y + arcSize;
        points.Add(point);

        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            DrawPolygonWithPatternBrush(graphics, brush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        linePoints = points.ToArray();

        if (Color.Transparent.Equals(borderColor) == false)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }

    /// <summary>
    /// Upper-right wedge, centred on the box's lower-left corner. The arc goes from (rect.X +
    /// arcSize, rect.Y + arcSize) up and left to (rect.X, rect.Y). Example arcSize 3: (3,3), (2,1),
    /// (1,0), (0,0), then centre (0,3).
    /// </summary>
    private static void DrawArc02(Graphics graphics, Rectangle rect, TextureBrush textureBrush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();
        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = arcSize; i >= 0; i--)
        {
            point.X = rect.X + i;
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + arcSize - inversedHeight;
            points.Add(point);
        }

        point.X = rect.X;
        point.Y = rect.Y + arcSize;
        points.Add(point);


        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            graphics.FillPolygon(textureBrush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        linePoints = points.ToArray();
        // The stroke's last point, the box's top-left, is moved one pixel left, so the arc stroke
        // ends one pixel outside the box toward the top side.
        linePoints[linePoints.Length - 1].X = linePoints[linePoints.Length - 1].X - 1;

        if (Color.Transparent.Equals(borderColor) == false && linePoints.Length > 1)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }

    /// <summary>
    /// Same points and one-pixel end shift as the TextureBrush overload, filled through the native
    /// brush handle, and the stroke needs at least one pixel of arcSize.
    /// </summary>
    private static void DrawArc02(Graphics graphics, Rectangle rect, IntPtr brush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();

        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = arcSize; i >= 0; i--)
        {
            point.X = rect.X + i;
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + arcSize - inversedHeight;
            points.Add(point);
        }

        point.X = rect.X;
        point.Y = rect.Y + arcSize;
        points.Add(point);


        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            DrawPolygonWithPatternBrush(graphics, brush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        linePoints = points.ToArray();
        linePoints[linePoints.Length - 1].X = linePoints[linePoints.Length - 1].X - 1;

        if (Color.Transparent.Equals(borderColor) == false)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }

    /// <summary>
    /// Lower-right wedge, centred on the box's top-left corner. X walks from rect.X + arcSize back
    /// to rect.X while Y moves from rect.Y down to rect.Y + arcSize. Example arcSize 3: (3,0),
    /// (2,2), (1,3), (0,3), then centre (0,0).
    /// </summary>
    private static void DrawArc03(Graphics graphics, Rectangle rect, TextureBrush textureBrush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();
        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = -arcSize; i <= 0; i++)
        {
            point.X = rect.X - i;
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + inversedHeight;
            points.Add(point);
        }

        point.X = rect.X;
        point.Y = rect.Y;
        points.Add(point);

        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            graphics.FillPolygon(textureBrush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        linePoints = points.ToArray();

        if (Color.Transparent.Equals(borderColor) == false && linePoints.Length > 1)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }

    /// <summary>
    /// Same wedge as the TextureBrush overload, filled through the native brush handle.
    /// </summary>
    private static void DrawArc03(Graphics graphics, Rectangle rect, IntPtr brush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();
        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = -arcSize; i <= 0; i++)
        {
            point.X = rect.X - i;
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + inversedHeight;
            points.Add(point);
        }

        point.X = rect.X;
        point.Y = rect.Y;
        points.Add(point);

        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            DrawPolygonWithPatternBrush(graphics, brush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        linePoints = points.ToArray();

        if (Color.Transparent.Equals(borderColor) == false)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }

    /// <summary>
    /// Lower-left wedge, centred on the box's top-right corner, with points from (rect.X, rect.Y)
    /// to (rect.X + arcSize, rect.Y + arcSize). Example arcSize 3: (0,0), (1,2), (2,3), (3,3), then
    /// centre (3,0).
    /// </summary>
    private static void DrawArc04(Graphics graphics, Rectangle rect, TextureBrush textureBrush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();
        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = -arcSize; i <= 0; i++)
        {
            point.X = rect.X + i + arcSize;
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + inversedHeight;
            points.Add(point);
        }

        point.X = rect.X + arcSize;
        point.Y = rect.Y;
        points.Add(point);

        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            graphics.FillPolygon(textureBrush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        linePoints = points.ToArray();

        if (Color.Transparent.Equals(borderColor) == false && linePoints.Length > 1)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }

    /// <summary>
    /// Same wedge as the TextureBrush overload, filled through the native brush handle.
    /// </summary>
    private static void DrawArc04(Graphics graphics, Rectangle rect, IntPtr brush, Color borderColor, float penWidth, bool gradientFillIsComplete)
    {
        List<Point> points = new List<Point>();
        int arcSize;
        if (rect.Height <= rect.Width)
        {
            arcSize = (int)(rect.Height);
        }
        else
        {
            arcSize = (int)(rect.Width);
        }

        Point point;
        point = new Point();
        for (int i = -arcSize; i <= 0; i++)
        {
            point.X = rect.X + i + arcSize;
            int inversedHeight = (int)Math.Round(Math.Sqrt((arcSize * arcSize) - (i * i)));
            point.Y = rect.Y + inversedHeight;
            points.Add(point);
        }

        point.X = rect.X + arcSize;
        point.Y = rect.Y;
        points.Add(point);

        // make points
        Point[] linePoints = points.ToArray();

        // fill arc
        if (gradientFillIsComplete == false)
        {
            DrawPolygonWithPatternBrush(graphics, brush, linePoints);
        }

        // draw border
        points.RemoveAt(points.Count - 1);
        linePoints = points.ToArray();

        if (Color.Transparent.Equals(borderColor) == false)
        {
            using (Pen pen = new Pen(borderColor, penWidth))
            {
                graphics.DrawLines(pen, linePoints);
            }
        }
    }
    #endregion

    /// <summary>
    /// Three bytes in red, green, blue order, passed by value as the colour argument of the
    /// imported CreatePen. The Color constructor drops alpha.
    /// </summary>
    private struct RgbColor
    {
        public byte Red;
        public byte Green;
        public byte Blue;

        public RgbColor(Color color)
        {
            Red = color.R;
            Green = color.G;
            Blue = color.B;
        }

        /// <summary>
        /// All three channels are zero. DrawPolygonWithPatternBrush pairs this with pen style 5,
        /// the null style, under which GDI draws no line in this colour.
        /// </summary>
        public static RgbColor CreateDefault()
        {
            return new RgbColor();
        }
    }
}
