using System.Drawing;
using EvreRex.Common.Layout;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Places an image or icon of a given size inside a control by an <see cref="Alignment"/>.
    /// </summary>
    internal static class ControlLayout
    {
        /// <summary>
        /// Left and top alignments keep offset 0, the others centre or right/bottom-align the
        /// item, e.g. bounds 100x40, item 20x20, MiddleRight gives (80,10,20,20).
        /// </summary>
        public static Rectangle Align(Rectangle bounds, Size size, Alignment alignment)
        {
            int x = bounds.X, y = bounds.Y;
            switch (alignment)
            {
                case Alignment.TopCenter:
                case Alignment.MiddleCenter:
                case Alignment.BottomCenter:
                    x += (bounds.Width - size.Width) / 2;
                    break;
                case Alignment.TopRight:
                case Alignment.MiddleRight:
                case Alignment.BottomRight:
                    x += bounds.Width - size.Width;
                    break;
            }
            switch (alignment)
            {
                case Alignment.MiddleLeft:
                case Alignment.MiddleCenter:
                case Alignment.MiddleRight:
                    y += (bounds.Height - size.Height) / 2;
                    break;
                case Alignment.BottomLeft:
                case Alignment.BottomCenter:
                case Alignment.BottomRight:
                    y += bounds.Height - size.Height;
                    break;
            }
            return new Rectangle(x, y, size.Width, size.Height);
        }
    }
}
