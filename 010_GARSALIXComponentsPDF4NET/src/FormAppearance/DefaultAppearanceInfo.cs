/*
 * Plain data holder for a default appearance string with its font label, font size and
 * PDFFontBase; the properties only get and set the backing fields, with no checks or parsing.
 */
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;

namespace FormAppearance
{
	internal class DefaultAppearanceInfo
	{
		private string defaultAppearance;
		private string fontLabel;
		private double fontSize;
		private PDFFontBase font;

		public string DefaultAppearance { get { return defaultAppearance; } set { defaultAppearance = value; } }
		public string FontLabel { get { return fontLabel; } set { fontLabel = value; } }
		public double FontSize { get { return fontSize; } set { fontSize = value; } }
		internal PDFFontBase Font { get { return font; } set { font = value; } }
	}
}
