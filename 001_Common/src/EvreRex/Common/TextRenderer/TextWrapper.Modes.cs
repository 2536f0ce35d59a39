using System;
using System.Drawing;

using EvreRex.Common.Layout;

namespace EvreRex.Common.TextRenderer
{
	public static partial class TextWrapper
	{
		private const string Ellipsis = "...";

		/// <summary>
		/// Draws the text in the rectangle by the wrapping mode: Auto wraps it into lines that fit
		/// the width, NoWrap draws it as one line that may overflow, and Shorten draws one line,
		/// cut at the end and closed with an ellipsis when it is too wide.
		/// </summary>
		public static void DrawText(Graphics gr, Rectangle aBounds, string sText, Font aFont,
		                            Color aForeColor, Alignment anAlignment, TextWrappingModes aWrapMode)
		{
			if (sText == null || sText.Length == 0 || aBounds.Width <= 0)
			{
				return;
			}
			switch (aWrapMode)
			{
				case TextWrappingModes.NoWrap:
					DrawText(gr, aBounds, new string[] { sText }, aFont, aForeColor, anAlignment);
					break;
				case TextWrappingModes.Shorten:
					DrawText(gr, aBounds, new string[] { ShortenText(gr, aFont, sText, aBounds.Width) }, aFont, aForeColor, anAlignment);
					break;
				default:
					DrawText(gr, aBounds, sText, aFont, aForeColor, anAlignment);
					break;
			}
		}

		/// <summary>
		/// Returns the text unchanged when it fits nMaxWidth; otherwise its longest start that
		/// fits together with the ellipsis, followed by the ellipsis.
		/// </summary>
		private static string ShortenText(Graphics gr, Font aFont, string sText, int nMaxWidth)
		{
			if (gr.MeasureString(sText, aFont).Width <= nMaxWidth)
			{
				return sText;
			}
			int length = sText.Length;
			while (length > 0 && gr.MeasureString(sText.Substring(0, length) + Ellipsis, aFont).Width > nMaxWidth)
			{
				length--;
			}
			return sText.Substring(0, length) + Ellipsis;
		}

		private static class CollectionHelpers
		{
			public static bool Contains(string[] items, string item)
			{
				return Array.IndexOf(items, item) >= 0;
			}

			public static Size ToSize(SizeF size)
			{
				return SizeF2Size(size);
			}
		}
	}
}
