using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Cohen-Sutherland clipping of a line segment to a rectangle whose right and bottom edges
    /// (X + Width, Y + Height) are inside it.
    /// </summary>
    internal static class CohenSutherland
    {
        private const int Inside = 0, Left = 1, Right = 2, Bottom = 4, Top = 8;

        private static int OutCode(Rectangle r, int x, int y)
        {
            int code = Inside;
            if (x < r.Left) code |= Left; else if (x > r.Right) code |= Right;
            if (y < r.Top) code |= Top; else if (y > r.Bottom) code |= Bottom;
            return code;
        }

        /// <summary>
        /// Clips the segment p1-p2 to the rectangle. Returns false when no part of it lies inside;
        /// otherwise moves the end points onto the rectangle's edges where they lay outside.
        /// </summary>
        public static bool ClipLine(Rectangle r, ref Point p1, ref Point p2)
        {
            double x0 = p1.X, y0 = p1.Y, x1 = p2.X, y1 = p2.Y;
            int code0 = OutCode(r, p1.X, p1.Y), code1 = OutCode(r, p2.X, p2.Y);
            while (true)
            {
                if ((code0 | code1) == 0)
                {
                    p1 = new Point((int)System.Math.Round(x0), (int)System.Math.Round(y0));
                    p2 = new Point((int)System.Math.Round(x1), (int)System.Math.Round(y1));
                    return true;
                }
                if ((code0 & code1) != 0)
                    return false;
                int codeOut = code0 != 0 ? code0 : code1;
                double x, y;
                if ((codeOut & Top) != 0) { x = x0 + (x1 - x0) * (r.Top - y0) / (y1 - y0); y = r.Top; }
                else if ((codeOut & Bottom) != 0) { x = x0 + (x1 - x0) * (r.Bottom - y0) / (y1 - y0); y = r.Bottom; }
                else if ((codeOut & Right) != 0) { y = y0 + (y1 - y0) * (r.Right - x0) / (x1 - x0); x = r.Right; }
                else { y = y0 + (y1 - y0) * (r.Left - x0) / (x1 - x0); x = r.Left; }
                if (codeOut == code0)
                {
                    x0 = x; y0 = y;
                    code0 = OutCode(r, (int)System.Math.Round(x0), (int)System.Math.Round(y0));
                }
                else
                {
                    x1 = x; y1 = y;
                    code1 = OutCode(r, (int)System.Math.Round(x1), (int)System.Math.Round(y1));
                }
            }
        }
    }
}
