using System;
using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a symbols-like star shape for the bullet.
    /// </summary>
    public class BulletStarShape
        : Shape
    {
        /// <summary>
        /// Initializes a new instance of the BulletStarShape class.
        /// </summary>
        public BulletStarShape()
        {
        }
        /// <summary>
        /// Draws the shape into a current device context.
        /// </summary>
        /// <param name="gx">The Graphics object.</param>
        public override void Draw(Graphics gx)
        {
            // Same stroke rule as the plus shape: one fifth of the longer side, so a 10-pixel side
            // gives 2.
            Pen pen = new Pen(ShapeColor, Math.Max(Bounds.Width, Bounds.Height)/5);
            // The two diagonals run corner to corner and form an X across the full bounds.
            gx.DrawLine(pen, 
                    Bounds.X, Bounds.Y, 
                    Bounds.X + Bounds.Width, Bounds.Y + Bounds.Height);
            gx.DrawLine(pen, 
                    Bounds.X, Bounds.Y + Bounds.Height, 
                    Bounds.X + Bounds.Width, Bounds.Y);

            // The horizontal and vertical bars are added over the X, giving eight arms that meet
            // at the centre.
            gx.DrawLine(pen,
                    Bounds.X, Bounds.Y + Bounds.Height / 2,
                    Bounds.X + Bounds.Width , Bounds.Y + Bounds.Height / 2);
            gx.DrawLine(pen,
                    Bounds.X + Bounds.Width / 2, Bounds.Y,
                    Bounds.X + Bounds.Width / 2, Bounds.Y + Bounds.Height);
        }
    }
}
