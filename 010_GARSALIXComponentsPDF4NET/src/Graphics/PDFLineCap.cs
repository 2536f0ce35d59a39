namespace GARSALIX.Components.PDF4NET.Graphics
{
    #region Using Directives


    #endregion	

    /// <summary>
    /// Implicit values 0, 1, 2 follow declaration order, the same numbering PDF uses for line cap
    /// styles.
    /// </summary>
    public enum PDFLineCap
    {
        /// <summary>
        /// Butt line cap.
        /// </summary>
		Flat,

        /// <summary>
        /// Round line cap.
        /// </summary>
		Round,

        /// <summary>
        /// Square line cap.
        /// </summary>
		Square
    }
}
