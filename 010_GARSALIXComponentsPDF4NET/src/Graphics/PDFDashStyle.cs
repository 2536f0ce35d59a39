namespace GARSALIX.Components.PDF4NET.Graphics
{
    #region Using Directives


    #endregion	
    
    /// <summary>
    /// Explicit values are not in declaration order; Solid is 0 and Custom is 7, so casts depend on
    /// the numbers, not the position.
    /// </summary>
    public enum PDFDashStyle
    {
        /// <summary>
        /// A line consisting of solid dashes and spaces. The dash/space pattern is specified by a
        /// <see cref="PDFGraphicsPath.DashOffset"/> and optional <see cref="PDFGraphicsPath.DashPattern"/>.
        /// </summary>
		Custom = 7,

        /// <summary>
        /// A line consisting of dashes.
        /// </summary>
		Dash = 1,

        /// <summary>
        /// A line consisting of alternating dashes and dots.
        /// </summary>
		DashDot = 3,

        /// <summary>
        /// A line consisting of a repeating dash-dot-dot pattern.
        /// </summary>
		DashDotDot = 4,

        /// <summary>
        /// A dotted line.
        /// </summary>
		Dot = 2,

        /// <summary>
        /// A solid line.
        /// </summary>
		Solid = 0
           
    }
}
