using System;
using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a plus symbol shape for the bullet.
    /// </summary>
    public class BulletPlusShape
        : Shape
    {
        /// <summary>
        /// Initializes a new instance of the BulletPlusShape class.
        /// </summary>
        public BulletPlusShape()
        {
        }
        /// <summary>
        /// Draws the shape into a current device context.
        /// </summary>
        /// <param name="gx">The Graphics object.</param>
        public override void Draw(Graphics gx)
        {
            // Stroke width is one fifth of the longer side, using integer division. A 12-pixel
            // side gives 2, and any side under 5 gives 0.
            Pen pen = new Pen(ShapeColor, Math.Max(Bounds.Width, Bounds.Height)/5);
            // Vertical bar through the horizontal centre, spanning the full height.
            gx.DrawLine(pen,
                    Bounds.X + Bounds.Width / 2, Bounds.Y,
                    Bounds.X + Bounds.Width / 2, Bounds.Y + Bounds.Height);
            // Horizontal bar through the vertical centre, spanning the full width.
            gx.DrawLine(pen,
                    Bounds.X, Bounds.Y + Bounds.Height / 2,
                    Bounds.X + Bounds.Width, Bounds.Y + Bounds.Height / 2);
        }
    }
}
