using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Represents a rectangular shape for the bullet which is similar
    /// to the square shape excepting height does not equal to width.
    /// </summary>
    public class BulletRectangleShape
        : Shape
    {
        /// <summary>
        /// Initializes a new instance of the BulletRectangleShape class.
        /// </summary>
        public BulletRectangleShape()
        {
        }
        /// <summary>
        /// Draws the shape into a current device context.
        /// </summary>
        /// <param name="gx">The Graphics object.</param>
        public override void Draw(Graphics gx)
        {
            // Fills the whole of Bounds, so the proportions come only from Bounds. Nothing here
            // requires width and height to differ.
            gx.FillRectangle(this.Brush, Bounds);
        }
    }
}
