/*
 * Five font language groups: three East Asian languages and two Western ones, ANSI or Unicode.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives


    using GARSALIX.Components.PDF4NET.Graphics;
    using GARSALIX.Components.PDF4NET.Graphics.Fonts;
    using GARSALIX.Components.PDF4NET.Cos;

    #endregion	
	enum TrueTypeFontLanguage
    {
		Chinese,

		Japanese,

		Korean,
        
		WesternAnsi,

		WesternUnicode,
    };
}
