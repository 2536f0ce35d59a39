/*
 * Declares read-only access to two bitmaps, a background image and an offscreen image.
 */
using System.Drawing;

namespace EvreRex.TransparentControls
{
    public interface IControlBackground
    {
        Bitmap BackgroundImage { get; }
        Bitmap OffscreenImage { get; }
    }
}
