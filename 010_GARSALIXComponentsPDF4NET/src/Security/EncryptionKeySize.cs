namespace GARSALIX.Components.PDF4NET.Security
{
    #region Using Directives


    #endregion	

    /// <summary>
    /// Represents the encryption key length.
    /// </summary>
	public enum EncryptionKeySize
    {
        /// <summary>
        /// The 40-bit key length.
        /// </summary>
		Use40BitKey,

        /// <summary>
        /// The 128-bit key length.
        /// </summary>
		Use128BitKey
	}
}
