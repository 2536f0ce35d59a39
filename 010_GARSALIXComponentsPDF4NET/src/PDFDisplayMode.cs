/*
 * Six display modes whose names match the PDF page mode values.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives


    #endregion	
    
    public enum PDFDisplayMode
    {
		UseNone,

		UseOutlines,

		UseThumbs,

		FullScreen,

        UseOC,

        UseAttachments
    }
}
