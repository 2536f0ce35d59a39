namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
	/// <summary>
	/// Represents a predefined AFM font with specific metrics, glyphs, and character mappings.
	/// </summary>
	public enum PDFFontFace
	{
		/// <summary>
		/// Standard faces; Symbol and ZapfDingbats are symbol fonts with their own glyph sets.
		/// </summary>
		Helvetica,

		TimesRoman,

		Courier,

		Arial,

		Verdana,

		Symbol,
		
		ZapfDingbats
	}
}
