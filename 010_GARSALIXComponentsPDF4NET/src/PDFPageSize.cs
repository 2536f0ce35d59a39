namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives


    #endregion	

    /// <summary>
    /// Predefined page sizes; Size10x14 keeps its digits because an identifier cannot start with
    /// one.
    /// </summary>
    public enum PDFPageSize
    {
        A0,

		A1,

		A2,

		A3,

		A4,

		A5,

		B4,

		B5,

		Letter,

		Legal,

		Tabloid,

		Ledger,

		Statement,

		Executive,

		Folio,

		Quarto,

		Size10x14,

		/// <summary>
		/// A size set by the user.
		/// </summary>
		User
    }
}
