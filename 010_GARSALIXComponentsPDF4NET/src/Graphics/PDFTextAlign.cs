/*
 * Alignment values are bit sums of the single flags at the end, e.g. TopLeft 9 = Top 1 + Left 8.
 */
namespace GARSALIX.Components.PDF4NET.Graphics
{
    #region Using Directives


    #endregion	

    public enum PDFTextAlign
    {
		TopLeft = 9,

		TopCenter = 17,

		TopRight = 33,

		MiddleLeft = 10,

		MiddleCenter = 18,

		MiddleRight = 34,

		/// <summary>
		/// Descent rows add BorderCenter 256 or BorderBottom 128 to a horizontal flag, e.g. 256 + 8
		/// = 264.
		/// </summary>
		MiddleDescentLeft = 264,

		MiddleDescentCenter = 272,

		MiddleDescentRight = 288,

		BottomLeft = 12,

		BottomCenter = 20,

		BottomRight = 36,

		BottomDescentLeft = 128 + 8,

		BottomDescentCenter = 128 + 16,

		BottomDescentRight = 240,

		TopJustified = 73,

		MiddleJustified = 74,

		BottomJustified = 76,

		/// <summary>Single flags that the composite values above are made of.</summary>
		Top = 1,
		Middle = 2,
		Bottom = 4,
		Left = 8,
		Center = 16,
		Right = 32,
		JustifyAlign = 64,
		BorderBottom = 128,
		BorderCenter = 256,
		/// <summary>
		/// Aliases sharing the TopCenter and BottomCenter values.
		/// </summary>
		CenterTop = TopCenter,
		CenterBottom = BottomCenter
    }
}
