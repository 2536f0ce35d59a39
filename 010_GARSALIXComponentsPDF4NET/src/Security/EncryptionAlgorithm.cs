namespace GARSALIX.Components.PDF4NET.Security
{
    #region Using Directives


    #endregion

    /// <summary>
    /// Represents the encryption filter supported in PDF document.
    /// </summary>
	public enum EncryptionAlgorithm
    {
        /// <summary>
        /// The AES encryption algorithm.
        /// </summary>
		Aes,

        /// <summary>
        /// The RC4 low-level encryption filter algorithm.
        /// </summary>
		RC4
    }
}
