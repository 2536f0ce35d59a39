namespace GARSALIX.Components.PDF4NET.Actions
{
    #region Using Directives


    #endregion	
    
    /// <summary>	
    /// Represents predefined named actions implemented by the viewer application.
    /// </summary>
    public enum NamedAction
    {
		/// <summary>
		/// Navigation and print commands carried out by the viewer, not by this library.
		/// </summary>
		NextPage,

		PrevPage,

		FirstPage,

		LastPage,

		Print
    }
}
