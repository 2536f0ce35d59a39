using System.Drawing;

namespace EvreRex.TransparentControls.Primitives
{
    /// <summary>
    /// Draws a line one pixel wide in the foreground color down the horizontal middle of the
    /// bounds.
    /// </summary>
    public class VerticalLine : PrimitiveBase
    {
        #region Constructors
        public VerticalLine() {
        }
        #endregion

        #region PrimitiveBase member
        /// <summary>
        /// Draws the content of primitive
        /// </summary>
        /// <param name="graphics"><see cref="Graphics"/> instance</param>
        /// <param name="color">Foreground <see cref="Color"/> instance</param>
        /// <param name="actualGfxBounds"><see cref="Rectangle"/> instance inside this primitive drawing will occur</param>
        protected override void DrawContent(Graphics graphics, Color color, Rectangle actualGfxBounds) {
            // Integer halving places the line at X + 2 for widths 4 and 5, so on even widths it
            // sits right of centre.
            using (Pen pen = new Pen(color))
                graphics.DrawLine(pen, actualGfxBounds.X + actualGfxBounds.Width / 2, 
                            actualGfxBounds.Top, actualGfxBounds.X + actualGfxBounds.Width / 2, 
                            actualGfxBounds.Bottom);
        }
        #endregion
    }
}
