/*
 * Declares the Code 128 code set states and an encoder contract that turns bytes into bytes.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    enum Code128CodeSet
    {
        /// <summary>
        /// Unknown is -1, so the real code sets count up from zero.
        /// </summary>
        Unknown = -1,
        CodeSetA = 0,
        CodeSetB = 1,
        CodeSetC = 2,
        CodeSetBFnc1 = 3,
        CodeSetCFnc1 = 4,
        CodeSetCShiftB = 5,
        CodeSetCDoubleShiftB = 6,
    }

    interface IDataEncoder
    {
        byte[] Encode(byte[] data);
    }
}
