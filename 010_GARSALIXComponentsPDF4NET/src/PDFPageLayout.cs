/*
 * Six page layouts whose names match the PDF PageLayout values.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives


    #endregion	

    public enum PDFPageLayout
    {
        SinglePage,

        OneColumn,

        TwoColumnLeft,

        TwoColumnRight,

        TwoPageLeft,

        TwoPageRight
    }    
}
