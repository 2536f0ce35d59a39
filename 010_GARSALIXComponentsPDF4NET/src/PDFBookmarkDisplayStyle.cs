/*
 * Bookmark text style flags; Italic | Bold gives 3, and Regular 0 means neither.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives

    using System;

    #endregion	

    [Flags]
    public enum PDFBookmarkDisplayStyle
    {
        Regular = 0,

        Italic  = 1,

        Bold    = 2
    }
}
