using System.Drawing;
using System.Drawing.Imaging;

#pragma warning disable 0618

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    /// <summary>
    /// Text location relative to the barcode 
    /// </summary>
    public enum BarcodeTextLocation
    {
        /// <summary>
        /// Barcode text display disabled
        /// </summary>
        None,
        /// <summary>
        /// Barcode text is above the barcode
        /// </summary>
        Above,
        /// <summary>
        /// Barcode text is above the barcode to save space
        /// </summary>
        AboveEmbedded,
        /// <summary>
        /// Barcode text is below the barcode
        /// </summary>
        Below,
        /// <summary>
        /// Barcode text is below the barcode to save space
        /// </summary>
        BelowEmbedded,
    }
}
