namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
    /// <summary>
    /// Available image compression algorithms
    /// </summary>
    public enum PDFImageCompression
    {
        /// <summary>
        /// Automatic algorithm selection
        /// </summary>
        Default,

        /// <summary>
        /// Deflate algorithm (ZIP) - best for charts, schemas and screenshots
        /// </summary>
        Deflate,

        /// <summary>
        /// JPEG algorithm - best for photo-like images, describes true colour images, busy patterns and continuous tones
        /// </summary>
        JPEG,

        /// <summary>
        /// Group 4 CCITT algorithm - 1 BPP only
        /// </summary>
        CCITTG4
    }
}
