using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a circle shape for the bullet.
    /// </summary>
    public class BulletCircleShape
        : Shape
    {
        /// <summary>
        /// Initializes a new instance of the BulletCircleShape class.
        /// </summary>
        public BulletCircleShape()
        {
        }
        /// <summary>
        /// Draws the shape into a current device context.
        /// </summary>
        /// <param name="gx">The Graphics object.</param>
        public override void Draw(Graphics gx)
        {
            // The ellipse is inscribed in Bounds, so it is a true circle only when the caller
            // passes equal width and height.
            gx.FillEllipse(this.Brush, Bounds);
        }
    }
}
