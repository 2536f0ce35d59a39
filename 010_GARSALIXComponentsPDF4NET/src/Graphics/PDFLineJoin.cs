namespace GARSALIX.Components.PDF4NET.Graphics
{
    #region Using Directives


    #endregion	

    /// <summary>
    /// Implicit values 0, 1, 2 follow declaration order, the same numbering PDF uses for line join
    /// styles.
    /// </summary>
    public enum PDFLineJoin
    {
        /// <summary>
        /// Miter join.
        /// </summary>
		Miter,

        /// <summary>
        /// Round join.
        /// </summary>
		Round,

        /// <summary>
        /// Bevel join.
        /// </summary>
		Bevel
    }
}
