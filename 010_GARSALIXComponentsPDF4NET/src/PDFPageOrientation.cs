/*
 * Page orientation: Portrait is 0, the default, and Landscape is 1.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives


    #endregion	
    
    public enum PDFPageOrientation
    {
		Portrait,

		Landscape
    }
}
