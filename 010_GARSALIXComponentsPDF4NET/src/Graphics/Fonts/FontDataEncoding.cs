namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
	/// <summary>
	/// Base of the font data encodings (CMapEncoding, Type1PFBEncoding).
	/// </summary>
	internal abstract class FontDataEncoding
	{
	}
}
