/*
 * Print scaling choices; None is 0, so it is the default value.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives


    #endregion	

    public enum PDFPrintScaling
    {
		None,

		AppDefault
    }
}
