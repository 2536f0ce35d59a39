using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a square shape for the bullet.
    /// </summary>
    public class BulletSquareShape
        : Shape
    {
        /// <summary>
        /// Initializes a new instance of the BulletSquareShape class.
        /// </summary>
        public BulletSquareShape()
        {
        }
        /// <summary>
        /// Draws the shape into a current device context.
        /// </summary>
        /// <param name="gx">The Graphics object.</param>
        public override void Draw(Graphics gx)
        {
            // Equal sides are not enforced. Bounds that are not square draw a rectangle identical
            // to BulletRectangleShape.
            gx.FillRectangle(this.Brush, Bounds);
        }
    }
}
