/*
 * Places shapes left to right in rows inside a bounding rectangle and starts a new row when the
 * next shape does not fit the remaining width. The cursor fields persist between calls, so one
 * instance lays out one sequence of shapes in order.
 */
using System;
using System.Drawing;

namespace EvreRex.LineChart
{
    public class ShapeWrapper
    {
        Int32 CurrX = 0;
        Int32 CurrY = 0;
        /// <summary>
        /// Height of the tallest shape in the current row, which is how far below the next row
        /// starts.
        /// </summary>
        Int32 CurrHeight = 0;
        Rectangle m_BoundingRectangle = Rectangle.Empty;

        public ShapeWrapper(Rectangle aBounds)
        {
            m_BoundingRectangle = new Rectangle(aBounds.X, aBounds.Y, aBounds.Width, aBounds.Height);
            CurrX = 0;
            CurrY = 0;
            CurrHeight = 0;
        }

        public Rectangle Bounds
        {
            get
            {
                return m_BoundingRectangle;
            }
        }

        public Boolean Wrap(Shape aShape)
        {
            Rectangle rShape = aShape.Bounds;
            // Example: with a width of 100 and shapes 40 wide, the first two go at x 0 and 40; the
            // third needs 40 but only 20 remains, so it starts a new row.
            if (rShape.Width <= Bounds.Width - CurrX)
            {
                aShape.Bounds = new Rectangle(Bounds.X + CurrX, Bounds.Y + CurrY, aShape.Bounds.Width, aShape.Bounds.Height);
                if (aShape.Bounds.Height > CurrHeight)
                {
                    CurrHeight = aShape.Bounds.Height;
                }

                CurrX += aShape.Bounds.Width;
                return (CurrY + aShape.Bounds.Height <= Bounds.Height);
            }
            else
            {
                // A shape wider than the whole rectangle still goes at the row start; the return
                // value reports only whether its bottom fits within the height.
                CurrX = 0;
                CurrY = CurrY + CurrHeight;
                CurrHeight = aShape.Bounds.Height;
                aShape.Bounds = new Rectangle(Bounds.X + CurrX, Bounds.Y + CurrY, aShape.Bounds.Width, aShape.Bounds.Height);
                CurrX += aShape.Bounds.Width;
                return (CurrY + aShape.Bounds.Height <= Bounds.Height);
            }
        }
    }
}
