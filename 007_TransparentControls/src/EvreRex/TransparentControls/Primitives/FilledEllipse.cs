/*
 * Primitive that fills an ellipse with its color across the rectangle PrimitiveBase.Draw passes,
 * which stops one pixel short of the clip on the right and bottom; the brush is disposed in
 * finally.
 */
using System.Drawing;

namespace EvreRex.TransparentControls.Primitives
{
    public class FilledEllipse : PrimitiveBase
    {
        public FilledEllipse()
        {
        }

        protected override void DrawContent(Graphics graphics, Color color, Rectangle myGfxBounds)
        {
            SolidBrush solidBrush = new SolidBrush(color);
            try
            {
                graphics.FillEllipse(solidBrush, myGfxBounds);
            }
            finally
            {
                solidBrush.Dispose();
            }
        }
    }
}
