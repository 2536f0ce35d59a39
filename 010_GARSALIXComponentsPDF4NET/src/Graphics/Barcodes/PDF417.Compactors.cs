/*
 * Declares a checksum contract: reset it, feed it ints or byte ranges, then read Value.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    interface IChecksum
    {
        long Value { get; }

        void Reset();

        void Update(int value);

        void Update(byte[] buffer);

        void Update(byte[] buffer, int offset, int count);
    }
}
