/*
 * Records path geometry as PDF path-construction operators. Each method appends one or more
 * operators to an in-memory stream through PdfContent.ContentStreamWriter, in the order the
 * methods are called, so the sequence of calls is the path. Internal members expose the stream and
 * a bounds rectangle to the rest of the program.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
    using System;
    using System.IO;

    public class PDFPath
    {
        /// <summary>
        /// Operators accumulate here in call order and are never reset by this class.
        /// </summary>
        private MemoryStream stream;
        private DisplayRectangle bounds;

        public PDFPath()
        {
            stream = new MemoryStream();
            bounds = new DisplayRectangle();
        }

        internal MemoryStream Stream
        {
            get
            {
                return stream;
            }
        }

        internal DisplayRectangle Bounds
        {
            get
            {
                return bounds;
            }
        }

        public void MoveTo(double x, double y)
        {
            // Starts a new subpath at (x, y); LineTo and BezierTo extend from the current point,
            // so a subpath needs a MoveTo first.
            PdfContent.ContentStreamWriter.MoveTo(stream, x, y);
        }

        public void LineTo(double x, double y)
        {
            PdfContent.ContentStreamWriter.LineTo(stream, x, y);
        }

        public void PolyLineTo(PDFPoint[] points)
        {
            if (points == null)
            {
                throw new System.ArgumentNullException("points", "\"points\" can not be null.");
            }

            // An empty array writes nothing; otherwise each point adds one line segment from the
            // previous point.
            for (int index = 0; index < points.Length; index++)
            {
                PdfContent.ContentStreamWriter.LineTo(stream, points[index].X, points[index].Y);
            }
        }

        public void Polygon(PDFPoint[] points)
        {
            // A single point still writes a move and a close, which is a degenerate subpath.
            if ((points == null) || (points.Length == 0))
            {
                throw new System.ArgumentNullException("points", "\"points\" can not be null or empty.");
            }            
            
            // Starts a fresh subpath at the first point, so a polygon does not join onto an
            // earlier one.
            PdfContent.ContentStreamWriter.MoveTo(stream, points[0].X, points[0].Y);
            for (int index = 1; index < points.Length; index++)
            {
                PdfContent.ContentStreamWriter.LineTo(stream, points[index].X, points[index].Y);
            }
            // Closing draws the final edge back to points[0], so the caller should not repeat the
            // first point at the end.
            PdfContent.ContentStreamWriter.ClosePath(stream);
        }

        public void Rectangle(double left, double top, double width, double height)
        {
            PdfContent.ContentStreamWriter.WriteRectangle(stream, left, top, width, height, 0.0);
        }

        public void RoundRectangle(double left, double top, double width, double height, double ellipseWidth, double ellipseHeight)
        {
            PdfContent.ContentStreamWriter.WriteRoundRectangle(stream, left, top, width, height, ellipseWidth, ellipseHeight, 0.0);
        }

        public void BezierTo(double x1, double y1, double x2, double y2, double x3, double y3)
        {
            PdfContent.ContentStreamWriter.CurveTo(stream, x1, y1, x2, y2, x3, y3);
        }

        public void PolyBezierTo(PDFPoint[] points)
        {
            if (points == null)
            {
                throw new System.ArgumentNullException("points", "\"points\" can not be null.");
            }

            // Points are taken three at a time as two control points and an end point, so the
            // length must be a multiple of three: nine points give three curves.
            for (int index = 0; index < points.Length; index += 3)
            {
                this.BezierTo(points[index].X, points[index].Y, points[index + 1].X, points[index + 1].Y, points[index + 2].X, points[index + 2].Y);
            }
        }

        public void Ellipse(double left, double top, double width, double height)
        {
            PdfContent.ContentStreamWriter.WriteEllipse(stream, left, top, width, height, 0.0);
        }

        public void CloseSubpath()
        {
            PdfContent.ContentStreamWriter.ClosePath(stream);
        }
    }
}
