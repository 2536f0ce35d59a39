/*
 * Lists the five styles an annotation border can be drawn with.
 */
namespace GARSALIX.Components.PDF4NET.Annotations
{
    #region Using Directives


    #endregion	

    public enum PDFBorderStyle
    {
		Solid,

		Dashed,

		Beveled,

		Inset,

		Underline
    }
}
