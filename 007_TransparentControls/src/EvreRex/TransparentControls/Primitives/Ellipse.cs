/*
 * Primitive that strokes an ellipse outline in its color inside the rectangle PrimitiveBase.Draw
 * passes, and disposes the pen in finally even if drawing throws.
 */
using System.Drawing;

namespace EvreRex.TransparentControls.Primitives
{
    public class Ellipse : PrimitiveBase
    {
        public Ellipse()
        {
        }

        protected override void DrawContent(Graphics graphics, Color color, Rectangle myGfxBounds)
        {
            Pen pen = new Pen(color);
            try
            {
                graphics.DrawEllipse(pen, myGfxBounds);
            }
            finally
            {
                pen.Dispose();
            }
        }
    }
}
