namespace GARSALIX.Components.PDF4NET.Graphics.Shadings
{
    #region Using Directives


    #endregion	
    
    public enum PDFShadingType
    {
        /// <summary>
        /// Unknown shading type.
        /// </summary>
        Unknown,

		/// <summary>
		/// Axial is 2 and Radial is implicitly 3, the same numbers PDF uses for these shading
		/// types; Unknown stays 0.
		/// </summary>
		Axial = 2,

		Radial
    }
}
