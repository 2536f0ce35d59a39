namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives


    #endregion	

    /// <summary>
    /// Values are the rotation in degrees, so a cast to int yields 0, 90, 180 or 270 directly.
    /// </summary>
    public enum PDFRotationMode
    {
		Rotate0Degrees = 0,

		Rotate90Degrees = 90,

		Rotate180Degrees = 180,

		Rotate270Degrees = 270,

		/// <summary>
		/// No rotation is given; the page rotation applies.
		/// </summary>
		NotSpecified = -1
	}
}
