namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
    /// <summary>
    /// Preserves the proportionality between the sizes of an image.
    /// </summary>
    public enum PDFKeepAspectRatio
    {
        /// <summary>
        /// Do not preserve ratio between width and height.
        /// </summary>
        KeepNone,
        /// <summary>
        /// Preserves width proportional to height.
        /// </summary>
        KeepWidth,
        /// <summary>
        /// Preserves height proportional the width.
        /// </summary>
        KeepHeight,
        /// <summary>
        /// Preserves both height and width proportional.
        /// </summary>
        KeepBoth,
    }
}
