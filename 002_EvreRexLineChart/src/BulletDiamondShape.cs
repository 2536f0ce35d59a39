using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a diamond shape for the bullet.
    /// </summary>
    public class BulletDiamondShape
        : Shape
    {
        /// <summary>
        /// Initializes a new instance of the BulletDiamondShape class.
        /// </summary>
        public BulletDiamondShape()
        {
        }
         /// <summary>
        /// Draws the shape into a current device context.
        /// </summary>
        /// <param name="gx">The Graphics object.</param>
        public override void Draw(Graphics gx)
        {
            // Vertices are the midpoints of the top, right, bottom and left edges, in clockwise
            // order. Integer division truncates, so a width of 7 puts the top vertex at X + 3.
            gx.FillPolygon(this.Brush,
                    new Point[] {
                        new Point(Bounds.X + Bounds.Width / 2, Bounds.Y),
                        new Point(Bounds.X + Bounds.Width, Bounds.Y + Bounds.Height / 2),
                        new Point(Bounds.X + Bounds.Width / 2, Bounds.Y + Bounds.Height),
                        new Point(Bounds.X, Bounds.Y + Bounds.Height / 2)
                    }
                );
        }
    }
}
