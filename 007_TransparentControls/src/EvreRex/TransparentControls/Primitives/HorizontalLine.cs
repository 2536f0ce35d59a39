/*
 * Primitive that strokes one horizontal line in its color across the full width of the rectangle
 * it is given.
 */
using System.Drawing;

namespace EvreRex.TransparentControls.Primitives
{
    public class HorizontalLine : PrimitiveBase
    {
        public HorizontalLine()
        {
        }

        protected override void DrawContent(Graphics graphics, Color color, Rectangle actualGfxBounds)
        {
            Pen pen = new Pen(color);
            try
            {
                // The line sits at the vertical midpoint with integer division: for Y = 10 and
                // Height = 49 it is drawn at y = 34.
                graphics.DrawLine(pen, actualGfxBounds.Left, actualGfxBounds.Y + actualGfxBounds.Height / 2, actualGfxBounds.Right, actualGfxBounds.Y + actualGfxBounds.Height / 2);
            }
            finally
            {
                pen.Dispose();
            }
        }
    }
}
