/*
 * Path fill rules; neither value is zero, so default(PDFFillMode) names no member.
 */
namespace GARSALIX.Components.PDF4NET.Graphics
{
    #region Using Directives

    using GARSALIX.Components.PDF4NET;

    #endregion	

    public enum PDFFillMode
    {
        NonZeroWinding = 2,

        EvenOdd = 1,
    }
}
