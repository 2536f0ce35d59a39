namespace GARSALIX.Components.PDF4NET.Actions
{
    #region Using Directives


    #endregion	

    /// <summary>
    /// Represents the data format to use when submitting form data to a uniform
    /// resource locator.
    /// </summary>
    public enum SubmitDataFormat
    {
		/// <summary>
		/// Submit in HTML form format.
		/// </summary>
		HTML,

		/// <summary>
		/// Submit in Forms Data Format (FDF).
		/// </summary>
		FDF,

		/// <summary>
		/// Submit in Forms Data Format (FDF) encoded as XML (XFDF).
		/// </summary>
		XFDF,

		/// <summary>
		/// Submit in Portable Document Format (PDF).
		/// </summary>
		PDF
    }
}
