/*
 * Vertical direction as a sign: top-to-bottom is -1 and bottom-to-top is +1.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    enum VerticalDirection
    {
        TopToBottom = -1,
        BottomToTop = 1
    }
}
