namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
    /// <summary>
    /// Controls text clipping.
    /// </summary>
    public enum PDFClipText
    {
        /// <summary>
        /// Allows next render non clipped text.
        /// </summary>
        ClipNone,
        /// <summary>
        /// Clips text to each glyph.
        /// </summary>
        ClipGlyphs,
        /// <summary>
        /// Clips text to each words.
        /// </summary>
        ClipWords

    }
}
