namespace GARSALIX.Components.PDF4NET.Functions
{
    #region Using Directives


    #endregion	

    /// <summary>
    /// The type of interpolation of Exponential Interpolation Parameter.
    /// </summary>
    public enum InterpolationMode
    {
        /// <summary>
        /// Linear interpolation.
        /// </summary>
        Linear = 1,

        /// <summary>
        /// Cubic spline interpolation.
        /// </summary>
        CubicSpline = 3
    }
}
