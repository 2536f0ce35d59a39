/*
 * Writes PDF content-stream operators as ASCII text into a MemoryStream that the caller supplies,
 * with one static method per operator or small group of operators. The methods keep no state, so
 * the caller sets the order: a path is built with the move, line, curve or shape calls and then
 * ended by a painting, clipping or end-path call. SaveState/RestoreState and BeginText/EndText
 * must also be paired by the caller. The shape writers compute their outline points, rotate them
 * with RotatePoint about the shape's (x, y) corner, and then emit them through MoveTo, LineTo and
 * the curve writers. Every number is formatted with the invariant culture and up to eight
 * decimals, so the decimal point is always '.', whatever the locale.
 */
namespace PdfSupport
{
    /// <summary>
    /// Has no members other than an empty constructor.
    /// </summary>
    internal class SupportMarker
    {
        public SupportMarker()
        {
        }
    }
}
namespace PdfContent
{
    using System;
    using System.IO;
    using System.Text;

    /// <summary>
    /// Stateless helper: each method appends its operator text to the end of the given stream and
    /// changes nothing else.
    /// </summary>
    internal class ContentStreamWriter
    {
        /// <summary>
        /// Forwards to the full overload with LeftToRight and TopToBottom as the directions.
        /// </summary>
        internal static void RotatePoint(double centerX, double centerY, double pointX, double pointY, double angle, out double rotatedX, out double rotatedY)
        {
            RotatePoint(centerX, centerY, pointX, pointY, angle, GARSALIX.Components.PDF4NET.Graphics.Barcodes.HorizontalDirection.LeftToRight, GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection.TopToBottom, out rotatedX, out rotatedY);
        }

        /// <summary>
        /// Rotates (pointX, pointY) about (centerX, centerY) by angle degrees in a y-down space.
        /// Example: center (0,0), point (10,0), angle 90 gives distance 10 and base angle 0, so the
        /// result is (0, -10): the point moves upward, which is counterclockwise on screen.
        /// </summary>
        internal static void RotatePoint(double centerX, double centerY, double pointX, double pointY, double angle, GARSALIX.Components.PDF4NET.Graphics.Barcodes.HorizontalDirection horizontalDirection, GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection verticalDirection, out double rotatedX, out double rotatedY)
        {
            rotatedX = pointX;
            rotatedY = pointY;
            // The distance from the center stays fixed, so a point equal to the center comes back
            // unchanged: the distance is 0 and the result is the center.
            double distance = Math.Sqrt(((pointX - centerX) * (pointX - centerX)) + ((pointY - centerY) * (pointY - centerY)));
            // Uses centerY - pointY instead of pointY - centerY, which measures the angle as if y
            // grew upward even though the coordinates here grow downward.
            double angleDegrees = (Math.Atan2((centerY - pointY), (pointX - centerX)) * 180.0) / 3.1415926535897931;
            angleDegrees += angle;
            rotatedX = centerX + (distance * Math.Cos((angleDegrees * 3.1415926535897931) / 180.0));
            // Subtracting the sine term converts back to y-down coordinates and mirrors the
            // negation in the atan2 call above.
            rotatedY = centerY - (distance * Math.Sin((angleDegrees * 3.1415926535897931) / 180.0));
        }

        /// <summary>
        /// Sets up the page coordinate system for a page rotation of 0, 90, 180, 270 or -90
        /// degrees, using the box corners (x1,y1) and (x2,y2). Each case first translates to one
        /// corner and then rotates and/or flips the axes so that later drawing uses y-down
        /// coordinates.
        /// </summary>
        internal static void WritePageRotation(MemoryStream stream, double x1, double y1, double x2, double y2, int rotation)
        {
            byte[] bytes = null;
            if (rotation == 0)
            {
                StringBuilder builder = new StringBuilder();
                // Translate, then flip y. With x1=0 and y2=792, a point drawn at (0,10) is flipped
                // to (0,-10) and then moved to (0,782).
                builder.AppendFormat(System.Globalization.CultureInfo.InvariantCulture, "1 0 0 1 {0:0.########} {1:0.########} cm\n", new object[] { x1, y2 });
                builder.Append("1 0 0 -1 0 0 cm\n");
                bytes = Encoding.ASCII.GetBytes(builder.ToString());
            }
            if (rotation == 90)
            {
                StringBuilder builder2 = new StringBuilder();
                // Origin at (x1,y1), then the 90-degree rotation matrix, then the same y flip as
                // the unrotated case.
                builder2.AppendFormat(System.Globalization.CultureInfo.InvariantCulture, "1 0 0 1 {0:0.########} {1:0.########} cm\n", new object[] { x1, y1 });
                builder2.Append("0 1 -1 0 0 0 cm\n");
                builder2.Append("1 0 0 -1 0 0 cm\n");
                bytes = Encoding.ASCII.GetBytes(builder2.ToString());
            }
            if (rotation == 180)
            {
                StringBuilder builder3 = new StringBuilder();
                // A 180-degree rotation combined with the y flip multiplies out to the single
                // matrix -1 0 0 1, so only the x axis is mirrored here, after moving to (x2,y1).
                builder3.AppendFormat(System.Globalization.CultureInfo.InvariantCulture, "1 0 0 1 {0:0.########} {1:0.########} cm\n", new object[] { x2, y1 });
                builder3.Append("-1 0 0 1 0 0 cm\n");
                bytes = Encoding.ASCII.GetBytes(builder3.ToString());
            }
            if ((rotation == 270) || (rotation == -90))
            {
                StringBuilder builder4 = new StringBuilder();
                // Origin at (x2,y2), then the -90-degree rotation matrix, then the y flip.
                builder4.AppendFormat(System.Globalization.CultureInfo.InvariantCulture, "1 0 0 1 {0:0.########} {1:0.########} cm\n", new object[] { x2, y2 });
                builder4.Append("0 -1 1 0 0 0 cm\n");
                builder4.Append("1 0 0 -1 0 0 cm\n");
                bytes = Encoding.ASCII.GetBytes(builder4.ToString());
            }
            stream.Write(bytes, 0, bytes.Length);
        }

        internal static void WriteLineWidth(MemoryStream stream, double width)
        {
            // The "0.########" format drops trailing zeros: 2.0 becomes "2", 0.5 becomes "0.5" and
            // 1/3 becomes "0.33333333".
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} w\n", new object[] { width }));
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteLineCap(MemoryStream stream, GARSALIX.Components.PDF4NET.Graphics.PDFLineCap lineCap)
        {
            // Writes the enum's integer value, so the enum's numeric values are exactly what the
            // reader receives as the cap style.
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} J\n", new object[] { (int) lineCap }));
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteLineJoin(MemoryStream stream, GARSALIX.Components.PDF4NET.Graphics.PDFLineJoin lineJoin)
        {
            // As with the line cap, the enum's integer value is written directly as the join
            // style.
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} j\n", new object[] { (int) lineJoin }));
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteDashPattern(MemoryStream stream, double[] dashArray, double dashPhase)
        {
            byte[] buffer = null;
            // A null array writes an empty dash array with phase 0, which means a solid line;
            // dashPhase is ignored in this case.
            if (dashArray == null)
            {
                buffer = Encoding.ASCII.GetBytes("[] 0 d\n");
            }
            else
            {
                StringBuilder builder = new StringBuilder();
                builder.Append("[");
                for (int i = 0; i < dashArray.Length; i++)
                {
                    // Each entry is followed by a space, so {3, 2} with phase 0 yields "[3 2 ] 0
                    // d".
                    builder.AppendFormat(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} ", new object[] { dashArray[i] });
                }
                builder.AppendFormat(System.Globalization.CultureInfo.InvariantCulture, "] {0:0.########} d\n", new object[] { dashPhase });
                buffer = Encoding.ASCII.GetBytes(builder.ToString());
            }
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteTransform(MemoryStream stream, double m11, double m12, double m21, double m22, double offsetX, double offsetY)
        {
            // The cm operator multiplies into the current matrix instead of replacing it, so
            // callers wrap it in SaveState/RestoreState to undo it.
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} {2:0.########} {3:0.########} {4:0.########} {5:0.########} cm\n", new object[] { m11, m12, m21, m22, offsetX, offsetY }));
            stream.Write(bytes, 0, bytes.Length);
        }

        internal static void WriteGraphicsState(MemoryStream stream, string stateName)
        {
            // The name is written verbatim, so the caller must pass a complete name token that
            // matches an entry in the page's graphics-state resources.
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} gs\n", new object[] { stateName }));
            stream.Write(buffer, 0, buffer.Length);
        }

        /// <summary>
        /// Pushes the graphics state; each call must be matched by a later RestoreState in the same
        /// stream.
        /// </summary>
        internal static void SaveState(MemoryStream stream)
        {
            byte[] buffer = Encoding.ASCII.GetBytes("q\n");
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void RestoreState(MemoryStream stream)
        {
            byte[] buffer = Encoding.ASCII.GetBytes("Q\n");
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void ClipNonZero(MemoryStream stream)
        {
            // Marks the current path as the clip using the nonzero rule, then ends the path
            // without painting it; the clip applies to everything drawn until the state is
            // restored.
            byte[] buffer = Encoding.ASCII.GetBytes("W\nn\n");
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void ClipEvenOdd(MemoryStream stream)
        {
            // Same as ClipNonZero, but uses the even-odd rule to decide the clip's inside.
            byte[] buffer = Encoding.ASCII.GetBytes("W*\nn\n");
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteStrokeColorSpace(MemoryStream stream, GARSALIX.Components.PDF4NET.Graphics.PDFColor color)
        {
            // The color space name comes from the color object and is written as-is; call this
            // before WriteStrokeColor so the color operands are read in the right space.
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} CS\n", new object[] { color.ColorSpace.Name }));
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteFillColorSpace(MemoryStream stream, GARSALIX.Components.PDF4NET.Graphics.PDFColor color)
        {
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} cs\n", new object[] { color.ColorSpace.Name }));
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteStrokeColor(MemoryStream stream, GARSALIX.Components.PDF4NET.Graphics.PDFColor color)
        {
            // The whole stroke operator text comes from the color itself; this method only adds
            // the trailing newline.
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}\n", new object[] { color.ToStrokeColorString() }));
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteFillColor(MemoryStream stream, GARSALIX.Components.PDF4NET.Graphics.PDFColor color)
        {
            // Fill counterpart of WriteStrokeColor; pair it with WriteFillColorSpace.
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0}\n", new object[] { color.ToFillColorString() }));
            stream.Write(buffer, 0, buffer.Length);
        }

        /// <summary>
        /// These painting operators write fixed bytes directly instead of formatting a string; each
        /// ends in byte 10, the same newline that ends the formatted operators.
        /// </summary>
        internal static void Stroke(MemoryStream stream)
        {
            byte[] buffer = new byte[] { 0x53, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void Fill(MemoryStream stream)
        {
            byte[] buffer = new byte[] { 0x66, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void FillEvenOdd(MemoryStream stream)
        {
            byte[] buffer = new byte[] { 0x66, 0x2a, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void FillStroke(MemoryStream stream)
        {
            byte[] buffer = new byte[] { 0x42, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void FillStrokeEvenOdd(MemoryStream stream)
        {
            byte[] buffer = new byte[] { 0x42, 0x2a, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        /// <summary>
        /// Ends the current path without painting it, discarding it.
        /// </summary>
        internal static void EndPath(MemoryStream stream)
        {
            byte[] buffer = new byte[] { 110, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void WriteShading(MemoryStream stream, string shadingName)
        {
            // The shading name is written verbatim as a resource name token; this paints the
            // shading over the current clip, with no path needed.
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} sh\n", new object[] { shadingName }));
            stream.Write(buffer, 0, buffer.Length);
        }

        internal static void ClosePath(MemoryStream stream)
        {
            byte[] buffer = new byte[] { 0x68, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        /// <summary>
        /// Starts a new subpath; the curve and line writers below continue from the point it sets.
        /// </summary>
        internal static void MoveTo(MemoryStream stream, double x, double y)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} m\n", new object[] { x, y }));
            stream.Write(bytes, 0, bytes.Length);
        }

        internal static void LineTo(MemoryStream stream, double x, double y)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} l\n", new object[] { x, y }));
            stream.Write(bytes, 0, bytes.Length);
        }

        internal static void CurveTo(MemoryStream stream, double x1, double y1, double x2, double y2, double x3, double y3)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} {2:0.########} {3:0.########} {4:0.########} {5:0.########} c\n", new object[] { x1, y1, x2, y2, x3, y3 }));
            stream.Write(bytes, 0, bytes.Length);
        }

        internal static void CurveToV(MemoryStream stream, double x2, double y2, double x3, double y3)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} {2:0.########} {3:0.########} v\n", new object[] { x2, y2, x3, y3 }));
            stream.Write(bytes, 0, bytes.Length);
        }

        internal static void CurveToY(MemoryStream stream, double x1, double y1, double x3, double y3)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} {2:0.########} {3:0.########} y\n", new object[] { x1, y1, x3, y3 }));
            stream.Write(bytes, 0, bytes.Length);
        }

        /// <summary>
        /// Leaves an open two-point subpath; the caller must add a painting call, usually Stroke,
        /// to make it visible.
        /// </summary>
        internal static void WriteLine(MemoryStream stream, double x1, double y1, double x2, double y2)
        {
            MoveTo(stream, x1, y1);
            LineTo(stream, x2, y2);
        }

        /// <summary>
        /// The (x,y) corner is the rotation center, so it is written unrotated. Example: (0,0),
        /// width 10, height 5, angle 90 gives corners (0,-10), (5,-10) and (5,0).
        /// </summary>
        internal static void WriteRectangle(MemoryStream stream, double x, double y, double width, double height, double angle)
        {
            double corner1X;
            double corner1Y;
            double corner2X;
            double corner2Y;
            double corner3X;
            double corner3Y;
            RotatePoint(x, y, x + width, y, angle, out corner1X, out corner1Y);
            RotatePoint(x, y, x + width, y + height, angle, out corner2X, out corner2Y);
            RotatePoint(x, y, x, y + height, angle, out corner3X, out corner3Y);
            MoveTo(stream, x, y);
            LineTo(stream, corner1X, corner1Y);
            LineTo(stream, corner2X, corner2Y);
            LineTo(stream, corner3X, corner3Y);
            ClosePath(stream);
        }

        /// <summary>
        /// Outlines a rounded rectangle: straight edges run between points inset by half the corner
        /// size from each corner, and each corner is a 'y' curve that uses the corner as its
        /// control point. Example: x=0, y=0, width 100, height 50, cornerWidth 20, cornerHeight 10
        /// gives a top edge from (10,0) to (90,0) and a right edge from (100,5) to (100,45).
        /// </summary>
        internal static void WriteRoundRectangle(MemoryStream stream, double x, double y, double width, double height, double cornerWidth, double cornerHeight, double angle)
        {
            double corner0X = x;
            double corner0Y = y;
            double corner1X = x + width;
            double corner1Y = y;
            double corner2X = x + width;
            double corner2Y = y + height;
            double corner3X = x;
            double corner3Y = y + height;
            double point1X = corner0X + (cornerWidth / 2.0);
            double point1Y = corner0Y;
            double point2X = corner1X - (cornerWidth / 2.0);
            double point2Y = corner1Y;
            double point3X = corner1X;
            double point3Y = corner1Y + (cornerHeight / 2.0);
            double point4X = corner2X;
            double point4Y = corner2Y - (cornerHeight / 2.0);
            double point5X = corner2X - (cornerWidth / 2.0);
            double point5Y = corner2Y;
            double point6X = corner3X + (cornerWidth / 2.0);
            double point6Y = corner3Y;
            double point7X = corner3X;
            double point7Y = corner3Y - (cornerHeight / 2.0);
            double point8X = corner0X;
            double point8Y = corner0Y + (cornerHeight / 2.0);
            // corner0 is not rotated because it equals the rotation center (x,y), which
            // RotatePoint would return unchanged.
            RotatePoint(x, y, corner1X, corner1Y, angle, out corner1X, out corner1Y);
            RotatePoint(x, y, corner2X, corner2Y, angle, out corner2X, out corner2Y);
            RotatePoint(x, y, corner3X, corner3Y, angle, out corner3X, out corner3Y);
            RotatePoint(x, y, point1X, point1Y, angle, out point1X, out point1Y);
            RotatePoint(x, y, point2X, point2Y, angle, out point2X, out point2Y);
            RotatePoint(x, y, point3X, point3Y, angle, out point3X, out point3Y);
            RotatePoint(x, y, point4X, point4Y, angle, out point4X, out point4Y);
            RotatePoint(x, y, point5X, point5Y, angle, out point5X, out point5Y);
            RotatePoint(x, y, point6X, point6Y, angle, out point6X, out point6Y);
            RotatePoint(x, y, point7X, point7Y, angle, out point7X, out point7Y);
            RotatePoint(x, y, point8X, point8Y, angle, out point8X, out point8Y);
            MoveTo(stream, point1X, point1Y);
            LineTo(stream, point2X, point2Y);
            CurveToY(stream, corner1X, corner1Y, point3X, point3Y);
            LineTo(stream, point4X, point4Y);
            CurveToY(stream, corner2X, corner2Y, point5X, point5Y);
            LineTo(stream, point6X, point6Y);
            CurveToY(stream, corner3X, corner3Y, point7X, point7Y);
            LineTo(stream, point8X, point8Y);
            // The last curve ends at point1, where the path started, so the outline closes
            // visually without a ClosePath.
            CurveToY(stream, corner0X, corner0Y, point1X, point1Y);
        }

        /// <summary>
        /// Takes a flat array of x,y pairs and expects an even count of at least two entries; the
        /// first pair starts the subpath and the path is closed back to it.
        /// </summary>
        internal static void WritePolygon(MemoryStream stream, double[] points)
        {
            MoveTo(stream, points[0], points[1]);
            for (int i = 2; i < points.Length; i += 2)
            {
                LineTo(stream, points[i], points[i + 1]);
            }
            ClosePath(stream);
        }

        /// <summary>
        /// Writes each polygon as its own closed subpath of one path, so a single later painting
        /// call paints all of them together.
        /// </summary>
        internal static void WritePolygons(MemoryStream stream, double[][] polygons)
        {
            for (int i = 0; i < polygons.Length; i++)
            {
                WritePolygon(stream, polygons[i]);
            }
        }

        /// <summary>
        /// Approximates the ellipse inside the box with four cubic curves: from the right middle
        /// through the bottom middle (y + height), the left middle, the top middle (y) and back.
        /// Rotation turns about the box corner (x,y), not the ellipse center.
        /// </summary>
        internal static void WriteEllipse(MemoryStream stream, double x, double y, double width, double height, double angle)
        {
            // The usual factor for approximating a quarter ellipse with one cubic curve: each
            // control point sits 0.5523 of the radius along the tangent from its end point.
            double kappa = 0.5523;
            double radiusX = width / 2.0;
            double radiusY = height / 2.0;
            double startX = x + width;
            double startY = y + radiusY;
            double control1X = x + width;
            double control1Y = (y + radiusY) + (kappa * radiusY);
            double control2X = (x + radiusX) + (kappa * radiusX);
            double control2Y = y + height;
            double end1X = x + radiusX;
            double end1Y = y + height;
            double control3X = (x + radiusX) - (kappa * radiusX);
            double control3Y = y + height;
            double control4X = x;
            double control4Y = (y + radiusY) + (kappa * radiusY);
            double end2X = x;
            double end2Y = y + radiusY;
            double control5X = x;
            double control5Y = (y + radiusY) - (kappa * radiusY);
            double control6X = (x + radiusX) - (kappa * radiusX);
            double control6Y = y;
            double end3X = x + radiusX;
            double end3Y = y;
            double control7X = (x + radiusX) + (kappa * radiusX);
            double control7Y = y;
            double control8X = x + width;
            double control8Y = (y + radiusY) - (kappa * radiusY);
            double end4X = x + width;
            double end4Y = y + radiusY;
            RotatePoint(x, y, startX, startY, angle, out startX, out startY);
            RotatePoint(x, y, control1X, control1Y, angle, out control1X, out control1Y);
            RotatePoint(x, y, control2X, control2Y, angle, out control2X, out control2Y);
            RotatePoint(x, y, end1X, end1Y, angle, out end1X, out end1Y);
            RotatePoint(x, y, control3X, control3Y, angle, out control3X, out control3Y);
            RotatePoint(x, y, control4X, control4Y, angle, out control4X, out control4Y);
            RotatePoint(x, y, end2X, end2Y, angle, out end2X, out end2Y);
            RotatePoint(x, y, control5X, control5Y, angle, out control5X, out control5Y);
            RotatePoint(x, y, control6X, control6Y, angle, out control6X, out control6Y);
            RotatePoint(x, y, end3X, end3Y, angle, out end3X, out end3Y);
            RotatePoint(x, y, control7X, control7Y, angle, out control7X, out control7Y);
            RotatePoint(x, y, control8X, control8Y, angle, out control8X, out control8Y);
            RotatePoint(x, y, end4X, end4Y, angle, out end4X, out end4Y);
            MoveTo(stream, startX, startY);
            CurveTo(stream, control1X, control1Y, control2X, control2Y, end1X, end1Y);
            CurveTo(stream, control3X, control3Y, control4X, control4Y, end2X, end2Y);
            CurveTo(stream, control5X, control5Y, control6X, control6Y, end3X, end3Y);
            // The last end point equals the start, so the outline closes visually without a
            // ClosePath.
            CurveTo(stream, control7X, control7Y, control8X, control8Y, end4X, end4Y);
        }

        /// <summary>
        /// Writes an elliptical arc inside the box, starting at startAngle and sweeping sweepAngle
        /// degrees, as one cubic curve per segment of at most 90 degrees. mode 0 leaves the arc
        /// open, mode 1 draws a pie slice from the center, and mode 2 closes the arc with a chord.
        /// </summary>
        internal static void WriteArc(MemoryStream stream, double x, double y, double width, double height, double startAngle, double sweepAngle, int mode)
        {
            double segmentSweep;
            int segmentCount = 0;
            if (Math.Abs(sweepAngle) <= 90.0)
            {
                segmentSweep = sweepAngle;
                segmentCount = 1;
            }
            else
            {
                // Splits larger sweeps into equal parts: a sweep of 200 gives ceil(2.22) = 3
                // segments of 66.67 degrees each, and -270 gives 3 segments of -90.
                segmentCount = (int) Math.Ceiling((double) (Math.Abs(sweepAngle) / 90.0));
                segmentSweep = sweepAngle / ((double) segmentCount);
            }
            double centerX = x + (width / 2.0);
            double centerY = y + (height / 2.0);
            double radiusX = width / 2.0;
            double radiusY = height / 2.0;
            double halfSweepRadians = (((double) segmentSweep) * 3.1415926535897931) / 360.0;
            // Control-point factor 4/3 * (1 - cos(h)) / sin(h), with h equal to half the segment
            // sweep in radians. For a 90-degree segment, h is 45 degrees and kappa is about
            // 0.5523, the same value WriteEllipse uses.
            double kappa = Math.Abs((double) ((1.3333333333333333 * (1.0 - Math.Cos(halfSweepRadians))) / Math.Sin(halfSweepRadians)));
            bool first = true;
            for (int i = 0; i < segmentCount; i++)
            {
                // Each segment starts where the previous one ended, so the curves join without
                // gaps.
                double startRadians = (((double) (startAngle + (i * segmentSweep))) * 3.1415926535897931) / 180.0;
                double endRadians = (((double) (startAngle + ((i + 1) * segmentSweep))) * 3.1415926535897931) / 180.0;
                double cosStart = Math.Cos(startRadians);
                double cosEnd = Math.Cos(endRadians);
                double sinStart = Math.Sin(startRadians);
                double sinEnd = Math.Sin(endRadians);
                double[] points = null;
                // Positive and negative sweeps place the control points on opposite sides along
                // the tangent, so the curve always bulges outward in the direction of travel.
                if (segmentSweep > 0.0)
                {
                    // y is centerY minus the sine term, so angles increase counterclockwise on
                    // screen in y-down coordinates, matching RotatePoint.
                    points = new double[] { centerX + (radiusX * cosStart), centerY - (radiusY * sinStart), centerX + (radiusX * (cosStart - (kappa * sinStart))), centerY - (radiusY * (sinStart + (kappa * cosStart))), centerX + (radiusX * (cosEnd + (kappa * sinEnd))), centerY - (radiusY * (sinEnd - (kappa * cosEnd))), centerX + (radiusX * cosEnd), centerY - (radiusY * sinEnd) };
                }
                else
                {
                    points = new double[] { centerX + (radiusX * cosStart), centerY - (radiusY * sinStart), centerX + (radiusX * (cosStart + (kappa * sinStart))), centerY - (radiusY * (sinStart - (kappa * cosStart))), centerX + (radiusX * (cosEnd - (kappa * sinEnd))), centerY - (radiusY * (sinEnd + (kappa * cosEnd))), centerX + (radiusX * cosEnd), centerY - (radiusY * sinEnd) };
                }
                if (first)
                {
                    // Only the first segment opens the subpath. For mode 1 it starts at the center
                    // and draws a line to the arc start; any other mode value writes no MoveTo, so
                    // the first curve continues from the stream's current point.
                    switch (mode)
                    {
                        case 0:
                        case 2:
                            MoveTo(stream, points[0], points[1]);
                            break;

                        case 1:
                            MoveTo(stream, centerX, centerY);
                            LineTo(stream, points[0], points[1]);
                            break;
                    }
                    first = false;
                }
                CurveTo(stream, points[2], points[3], points[4], points[5], points[6], points[7]);
            }
            // Mode 1 closes back to the center, forming a wedge; mode 2 closes back to the arc
            // start, forming a chord.
            if ((mode == 1) || (mode == 2))
            {
                ClosePath(stream);
            }
        }

        /// <summary>
        /// Starts a new subpath at (x0,y0) and adds one cubic curve; the subpath is left open.
        /// </summary>
        internal static void WriteBezier(MemoryStream stream, double x0, double y0, double x1, double y1, double x2, double y2, double x3, double y3)
        {
            MoveTo(stream, x0, y0);
            CurveTo(stream, x1, y1, x2, y2, x3, y3);
        }

        /// <summary>
        /// Expects a start pair followed by groups of six values, each group being two control
        /// points and an end point, so the length should be 2 + 6n. The path is closed at the end.
        /// </summary>
        internal static void WriteBeziers(MemoryStream stream, double[] points)
        {
            MoveTo(stream, points[0], points[1]);
            for (int i = 2; i < points.Length; i += 6)
            {
                CurveTo(stream, points[i], points[i + 1], points[i + 2], points[i + 3], points[i + 4], points[i + 5]);
            }
            ClosePath(stream);
        }

        /// <summary>
        /// Draws a named image by placing a rotated frame and then scaling it, all inside its own
        /// q/Q pair so the transforms do not leak. verticalFlip and horizontalFlip act as
        /// multipliers on the scale, with -1 meaning mirrored.
        /// </summary>
        internal static void WriteImage(MemoryStream stream, string imageName, double x, double y, double width, double height, double angle, double scaleX, double scaleY, int verticalFlip, int horizontalFlip)
        {
            // The sign is reversed so the rotation matrix matches RotatePoint's direction; calls
            // below that pass -angle therefore use the caller's original angle.
            angle = -angle;
            double sin = Math.Sin((3.1415926535897931 * angle) / 180.0);
            double cos = Math.Cos((3.1415926535897931 * angle) / 180.0);
            // Default origin is the corner (x, y + height) rotated about (x,y) by the caller's
            // angle; for angle 0 it is simply (x, y + height).
            double originX = x - (height * sin);
            double originY = y + (height * cos);
            // The origin moves to the rotated corner that the flip turns into the image's base
            // corner: both flips use (x+width, y), vertical only uses (x, y), and horizontal only
            // uses (x+width, y+height).
            if ((verticalFlip == -1) && (horizontalFlip == -1))
            {
                RotatePoint(x, y, x + width, y, -angle, out originX, out originY);
            }
            else if (verticalFlip == -1)
            {
                originX = x;
                originY = y;
            }
            else if (horizontalFlip == -1)
            {
                RotatePoint(x, y, x + width, y + height, -angle, out originX, out originY);
            }
            // The first cm rotates and positions the frame; the second scales it, with the y scale
            // negated so the image is upright in the y-down space, and then Do paints the named
            // image.
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "q\n{0:0.########} {1:0.########} {2:0.########} {3:0.########} {4:0.########} {5:0.########} cm\n{6:0.########} 0 0 {7:0.########} 0 0 cm\n{8} Do\nQ\n", new object[] { cos, sin, -sin, cos, originX, originY, scaleX * horizontalFlip, -scaleY * verticalFlip, imageName }));
            stream.Write(bytes, 0, bytes.Length);
        }

        /// <summary>
        /// Writes a complete text object: position, rendering mode, font, then the glyphs. The text
        /// bytes must already be encoded as operands for the text-array operator.
        /// </summary>
        internal static void WriteText(MemoryStream stream, byte[] text, string fontName, double fontSize, int renderingMode, double x, double y, double angle, int verticalScale, int horizontalScale)
        {
            BeginText(stream, renderingMode, x, y, angle, verticalScale, horizontalScale);
            WriteFont(stream, fontName, fontSize);
            WriteTextArray(stream, text);
            EndText(stream);
        }

        /// <summary>
        /// Opens a text object and sets its matrix and rendering mode; a matching EndText must
        /// follow before any path operators are used again.
        /// </summary>
        internal static void BeginText(MemoryStream stream, int renderingMode, double x, double y, double angle, int verticalScale, int horizontalScale)
        {
            angle = -angle;
            double sin = Math.Sin((3.1415926535897931 * angle) / 180.0);
            double cos = Math.Cos((3.1415926535897931 * angle) / 180.0);
            // The fourth matrix value is negated so glyphs are not drawn upside down under the 1 0
            // 0 -1 y flip that WritePageRotation sets up. The scale arguments multiply the
            // rotation terms, so -1 mirrors the text on that axis.
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "BT\n{0:0.########} {1:0.########} {2:0.########} {3:0.########} {4:0.########} {5:0.########} Tm\n{6} Tr\n", new object[] { cos * horizontalScale, sin * horizontalScale, sin * verticalScale, -cos * verticalScale, x, y, renderingMode }));
            stream.Write(bytes, 0, bytes.Length);
        }

        /// <summary>
        /// Copies the caller's bytes verbatim between fixed opening and closing byte sequences,
        /// with no escaping or checking, so content must already be valid array elements.
        /// </summary>
        internal static void WriteTextArray(MemoryStream stream, byte[] content)
        {
            byte[] buffer = new byte[] { 0x5b };
            stream.Write(buffer, 0, buffer.Length);
            stream.Write(content, 0, content.Length);
            buffer = new byte[] { 0x5d, 0x20, 0x54, 0x4a, 10 };
            stream.Write(buffer, 0, buffer.Length);
        }

        /// <summary>
        /// Sets extra spacing for word separators; it stays in effect for following text until
        /// changed.
        /// </summary>
        internal static void WriteWordSpacing(MemoryStream stream, double spacing)
        {
            byte[] buffer = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} Tw\n", new object[] { spacing }));
            stream.Write(buffer, 0, buffer.Length);
        }

        /// <summary>
        /// Moves relative to the start of the current line, not to an absolute page position.
        /// </summary>
        internal static void WriteTextPosition(MemoryStream stream, double x, double y)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:0.########} {1:0.########} Td\n", new object[] { x, y }));
            stream.Write(bytes, 0, bytes.Length);
        }

        /// <summary>
        /// The font name is written verbatim and must match a font resource name token; the size is
        /// formatted like every other number.
        /// </summary>
        internal static void WriteFont(MemoryStream stream, string fontName, double fontSize)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture, "{0} {1:0.########} Tf\n", new object[] { fontName, fontSize }));
            stream.Write(bytes, 0, bytes.Length);
        }

        /// <summary>
        /// Closes the text object opened by BeginText.
        /// </summary>
        internal static void EndText(MemoryStream stream)
        {
            byte[] buffer = Encoding.ASCII.GetBytes("ET\n");
            stream.Write(buffer, 0, buffer.Length);
        }
    }
}
