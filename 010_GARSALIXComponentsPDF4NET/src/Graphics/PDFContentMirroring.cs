namespace GARSALIX.Components.PDF4NET.Graphics
{
    #region Using Directives

    using System;

    #endregion	

	/// <summary>
	/// Flags enum; XAxisMirroring | YAxisMirroring (3) mirrors along both axes.
	/// </summary>
	[Flags]
	public enum PDFContentMirroring
	{
		/// <summary>
		/// Indicates content is not mirrored along x-axis and y-axis.
		/// </summary>
		NoMirroring = 0,

		/// <summary>
		/// Indicates content is mirrored along x-axis.
		/// </summary>
		XAxisMirroring  = 1,

		/// <summary>
		/// Indicates content is mirrored along y-axis.
		/// </summary>
		YAxisMirroring  = 2,
	}
}
