namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
    /// <summary>
    /// Represents a predefined CJK font with specific metrics, glyphs, and character
    /// mappings
    /// </summary>
	public enum CJKFontFace
    {
		/// <summary>
		/// Values are explicit and not in declaration order; KozMinProVIRegular is 7 although it is
		/// listed third.
		/// </summary>
		HeiseiKakuGothicW5 = 0,
		HeiseiMinchoW3 = 1,
		
        KozMinProVIRegular = 7,
		
        HanyangSystemsGothicMedium = 2,
		
        HanyangSystemsShinMyeongJoMedium = 3,
		
        MonotypeHeiMedium = 4,
		
        MonotypeSungLight = 5,
		
        SinoTypeSongLight = 6
    }
}
