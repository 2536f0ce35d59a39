/*
 * Hatch patterns with values 0 to 5, declared out of numeric order.
 */
namespace GARSALIX.Components.PDF4NET.Graphics
{
    #region Using Directives


    #endregion	

    public enum PDFHatchType
    {
		BackwardDiagonal = 3,

		ForwardDiagonal = 2,

		Cross = 4,

		DiagonalCross = 5,

		Horizontal = 0,

		Vertical = 1
    }
}
