/*
 * Declares deflate strategy codes 0 to 2, and a horizontal direction whose values are +1 and -1.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    enum DeflateStrategy
    {
        Default = 0,
        Filtered = 1,
        HuffmanOnly = 2,
    }

    enum HorizontalDirection
    {
        LeftToRight = 1,
        RightToLeft = -1
    }
}
