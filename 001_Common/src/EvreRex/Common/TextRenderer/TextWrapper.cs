/*
 * Wraps text to a pixel width with System.Drawing measurements, returning the lines or drawing
 * them into a rectangle with a chosen alignment. WrapText works in two stages.
 * SplitAtBreakingStrings cuts the text after each breaking string, and RebuildString then greedily
 * packs those pieces into lines, falling back to RecursivelyCreateWordFromChars when a piece is
 * wider than the limit. MeasureWrappedText and DrawText wrap with BremSeperatingStrings and size
 * the block through MeasureStrings. Several methods first probe MeasureString and, on
 * ArgumentException, measure and draw with a fresh Font of the same name, size and style,
 * disposing it afterwards.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;

using EvreRex.Common.Layout;

namespace EvreRex.Common.TextRenderer
{
	public static partial class TextWrapper
	{
		/// <summary>
		/// Holds only the backslash, for callers that want text to break after folder separators;
		/// WrapText always adds the backslash anyway.
		/// </summary>
		public static readonly string[] FolderPathBreakingStrings = new string[] {@"\"};

        /// <summary>
        /// Unlike BremSeperatingStrings, this is a char set in the shape Split expects, where
        /// whitespace separators become separate tokens.
        /// </summary>
        private static readonly char[] BremSeperatingChars = new char[] { ',', ';', '.', ' ', '\n','\r','\t'};

        /// <summary>
        /// Common placed after string that can be concidered for BREAK. For example, "," is placed after a word, some 
        /// part of the text doesn't have spaces after ","
        /// </summary>
        private static readonly string[] BremSeperatingStrings = new string[] { ",", ".", "(", ")", ";", "/", "\\", "\r", System.Environment.NewLine, " "};

		/// <summary>
		/// Returns the wrapped lines for one width limit; pieces that no single character of which
		/// fits yield an empty array.
		/// </summary>
		public static string[] WrapText(Graphics gr, Font aFont,string sText, int nMaxWidth, string[] breakingStrings)
		{
            // A new array is built rather than mutating the caller's, so both the backslash and
            // carriage return are always available as forced break points for RebuildString.
            if (!CollectionHelpers.Contains(breakingStrings, @"\"))
            {
                List<string> ls = new List<string>(breakingStrings);
                ls.Add(@"\");
                breakingStrings = ls.ToArray();
            }

            if (!CollectionHelpers.Contains(breakingStrings, "\r"))
            {
                List<string> ls = new List<string>(breakingStrings);
                ls.Add("\r");
                breakingStrings = ls.ToArray();
            }

            Font tempFont = null;
            try
            {
                // The result is discarded; the call only detects whether this font throws, so the
                // fallback font can be chosen once for both stages.
                gr.MeasureString(sText, aFont);
            }
            catch (ArgumentException ae)
            {
                // Sometimes there's an issue with the font name being longer than the max length for sA font
                // name in CF causing an ArgumentException. This work-around is from http://forums.microsoft.com/MSDN/ShowPost.aspx?PostID=32393&SiteID=1
                tempFont = new Font(aFont.Name, aFont.Size, aFont.Style);

            }

            string[] arrs = SplitAtBreakingStrings(gr, tempFont ?? aFont, sText, nMaxWidth, breakingStrings);

			string[] lines = RebuildString(gr, arrs, tempFont ?? aFont, nMaxWidth);
            // The substitute font is owned here and disposed after both stages have finished
            // measuring with it.
            if (tempFont != null)
            {
                tempFont.Dispose();
            }
			return lines;
		}

		/// <summary>
		/// Keeps only as many wrapped lines as fit vertically, using the first line's height for
		/// every line. For example, height 50 and line height 15.6 give floor(3.2) = 3, so 5
		/// wrapped lines become 3 and bCut is set. A height below one line gives an empty array
		/// with bCut true, and null is returned when wrapping produced no lines at all.
		/// </summary>
		public static string[] WrapText(Graphics gr, Font aFont, string sText, Size aMaxSize, string[] breakingStrings, out bool bCut)
		{
			bCut = false;
			string[] lines = WrapText(gr, aFont, sText, aMaxSize.Width, breakingStrings);
			if(lines.Length > 0) 
			{
				float fStrHeight;
				try
				{
					fStrHeight = gr.MeasureString(lines[0], aFont).Height;
				}
				catch (ArgumentException)
				{
					using (Font tempFont = new Font(aFont.Name, aFont.Size, aFont.Style))
					{
						fStrHeight = gr.MeasureString(lines[0], tempFont).Height;
					}
				}
				int capacity = Math.Min((int)Math.Floor(aMaxSize.Height / fStrHeight), lines.Length);

				if(capacity < lines.Length) 
				{
					bCut = true;
				}
				string[] resLines = new string[capacity];
				for (int i = 0; i < resLines.Length; i++)
				{
					resLines[i] = lines[i];
				}
				return resLines;
			}
			return null;

		}

		/// <summary>
		/// Returns Size.Empty for null, empty text or a non-positive width, otherwise the size of
		/// the wrapped block as computed by MeasureStrings (widest line, tallest line times line
		/// count).
		/// </summary>
		public static Size MeasureWrappedText(Graphics gr, Rectangle aBounds, string sText, Font aFont)
		{
			if (sText == null || sText.Length == 0 || aBounds.Width <= 0)
			{
				return Size.Empty;
			}
            string[] arrs = WrapText(gr, aFont, sText, aBounds.Width, BremSeperatingStrings);

            Font tempFont = null;
            try
            {
                // Measuring an empty string only tests whether the font throws before the real
                // measurement.
                gr.MeasureString("", aFont);
            }
            catch (ArgumentException)
            {
                tempFont = new Font(aFont.Name, aFont.Size, aFont.Style);
            }
            try
            {
                return CollectionHelpers.ToSize(MeasureStrings(gr, aBounds, arrs, tempFont ?? aFont));
            }
            finally
            {
                if (tempFont != null)
                {
                    tempFont.Dispose();
                }
            }
        }

        /// <summary>
        /// Wraps with the default separators and hands the lines to the array overload, which does
        /// the positioning.
        /// </summary>
        public static void DrawText(Graphics gr, Rectangle aBounds, string sText, Font aFont,
                                    Color aForeColor, Alignment anAlignment)
        {
            if (sText == null || sText.Length == 0 || aBounds.Width <= 0)
            {
                return;
            }
            string[] arrs = WrapText(gr, aFont, sText, aBounds.Width, BremSeperatingStrings);
            DrawText(gr, aBounds, arrs, aFont, aForeColor, anAlignment);
        }

        /// <summary>
        /// The vertical alignment is applied once to the whole block, then each line is drawn with
        /// its own top, advancing by that line's measured height truncated to int.
        /// </summary>
        public static void DrawText(Graphics gr, Rectangle aBounds, string[] sTexts, Font aFont,
                                    Color aForeColor, Alignment anAlignment)
        {
            if (sTexts == null || sTexts.Length == 0 || aBounds.Width <= 0)
            {
                return;
            }
            Font tempFont = null;
            try
            {
                gr.MeasureString("", aFont);
            }
            catch (ArgumentException ae)
            {
                // Sometimes there's an issue with the font name being longer than the max length for sA font
                // name in CF causing an ArgumentException. This work-around is from http://forums.microsoft.com/MSDN/ShowPost.aspx?PostID=32393&SiteID=1
                tempFont = new Font(aFont.Name, aFont.Size, aFont.Style);

            }
	        using (StringFormat strFormat = GetStringFormat(anAlignment))
	        {
		        using (SolidBrush br = new SolidBrush(aForeColor))
		        {
			        Size size = SizeF2Size(MeasureStrings(gr, aBounds, sTexts, tempFont ?? aFont));

			        Rectangle destRect = new Rectangle(aBounds.X, aBounds.Y, size.Width, size.Height);
			        // Centres the block, e.g. bounds height 100 and block height 40 move the top
			        // down by 30; the offset becomes negative when the block is taller than the
			        // bounds.
			        if (strFormat.LineAlignment == StringAlignment.Center)
			        {
				        destRect.Y = destRect.Y + (aBounds.Height - size.Height) / 2;
			        }
			        else if (strFormat.LineAlignment == StringAlignment.Far)
			        {
				        destRect.Y = destRect.Y + (aBounds.Height - size.Height);
			        }

			        // Reset to Near so DrawString does not re-align each single line inside the
			        // block rectangle.
			        strFormat.LineAlignment = StringAlignment.Near;

                    // Widening to the full bounds lets the horizontal Alignment of the
                    // StringFormat place each line across the whole width rather than within the
                    // block width.
                    destRect.Width = aBounds.Width;
			        for (int i = 0; i < sTexts.Length; i++)
			        {
				        gr.DrawString(sTexts[i], tempFont ?? aFont, br, destRect, strFormat);
				        destRect.Y = destRect.Y + (int)gr.MeasureString(sTexts[i], tempFont ?? aFont).Height;
			        }
		        }
	        }
            if (tempFont != null)
            {
                tempFont.Dispose();
            }
        }

        /// <summary>
        /// Shrinks the bounds by the margins before drawing, e.g. bounds (0,0,200,100) with left
        /// 10, right 5, top 4, bottom 6 become (10,4,185,90).
        /// </summary>
        public static void DrawText(Graphics gr, Rectangle aBounds, string sText, Font aFont,
                                    Color aForeColor, Alignment anAlignment, TextWrappingModes aWrapMode,
                                    Margins aMargins)
        {
            aBounds.Width -= aMargins.Right + aMargins.Left;
            aBounds.Height -= aMargins.Bottom + aMargins.Top;
            aBounds.X += aMargins.Left;
            aBounds.Y += aMargins.Top;

            DrawText(gr, aBounds, sText, aFont, aForeColor, anAlignment, aWrapMode);
        }

        private static Size SizeF2Size(SizeF aSizeF)
        {
            // Math.Round rounds halves to even, so 44.5 becomes 44 and 45.5 becomes 46.
            return new Size((int)Math.Round(aSizeF.Width), (int)Math.Round(aSizeF.Height));
        }

        /// <summary>
        /// Width is the widest line; height is the tallest line times the line count, e.g. three
        /// lines with tallest 14.7 give 44.1. An empty array gives SizeF.Empty.
        /// </summary>
        private static SizeF MeasureStrings(Graphics gr, Rectangle aBounds, string[] arrs, Font aFont)
        {
            SizeF destSize = SizeF.Empty;
            SizeF curSize = SizeF.Empty;
            for (int i = 0; i < arrs.Length; i++)
            {
                curSize = gr.MeasureString(arrs[i], aFont);

                if (destSize.Width < curSize.Width)
                {
                    destSize.Width = curSize.Width;
                }
                if (destSize.Height < curSize.Height)
                {
                    destSize.Height = curSize.Height;
                }
            }
            destSize.Height = destSize.Height * arrs.Length;
            return destSize;
        }

        /// <summary>
        /// Maps the nine-way Alignment onto vertical LineAlignment and horizontal Alignment; any
        /// other value keeps the StringFormat defaults. The caller owns and disposes the returned
        /// format.
        /// </summary>
        private static StringFormat GetStringFormat(Alignment anAlignment)
        {
            StringFormat sf = new StringFormat();
            switch (anAlignment)
            {
                case Alignment.TopLeft:
                    {
                        sf.LineAlignment = StringAlignment.Near;
                        sf.Alignment = StringAlignment.Near;
                    }
                    break;
                case Alignment.TopCenter:
                    {
                        sf.LineAlignment = StringAlignment.Near;
                        sf.Alignment = StringAlignment.Center;
                    }
                    break;
                case Alignment.TopRight:
                    {
                        sf.LineAlignment = StringAlignment.Near;
                        sf.Alignment = StringAlignment.Far;
                    }
                    break;
                case Alignment.MiddleLeft:
                    {
                        sf.LineAlignment = StringAlignment.Center;
                        sf.Alignment = StringAlignment.Near;
                    }
                    break;
                case Alignment.MiddleCenter:
                    {
                        sf.LineAlignment = StringAlignment.Center;
                        sf.Alignment = StringAlignment.Center;
                    }
                    break;
                case Alignment.MiddleRight:
                    {
                        sf.LineAlignment = StringAlignment.Center;
                        sf.Alignment = StringAlignment.Far;
                    }
                    break;
                case Alignment.BottomLeft:
                    {
                        sf.LineAlignment = StringAlignment.Far;
                        sf.Alignment = StringAlignment.Near;
                    }
                    break;
                case Alignment.BottomCenter:
                    {
                        sf.LineAlignment = StringAlignment.Far;
                        sf.Alignment = StringAlignment.Center;
                    }
                    break;
                case Alignment.BottomRight:
                    {
                        sf.LineAlignment = StringAlignment.Far;
                        sf.Alignment = StringAlignment.Far;
                    }
                    break;
            }
            return sf;
        }
        #region Stage 1: Splitting between the words!

        /// <summary>
        /// Each piece ends with the first character of the breaking string that ended it, e.g.
        /// "ab,cd e" with "," and " " gives "ab,", "cd ", "e".
        /// </summary>
        private static string[] SplitAtBreakingStrings(Graphics gr, Font aFont, string sText, int nMaxWidth, string[] breakingStrings)
        {
            float textWidth;
            try
            {
                textWidth = gr.MeasureString(sText, aFont).Width;
            }
            catch (ArgumentException ae)
            {
                // Sometimes there's an issue with the font name being longer than the max length for sA font
                // name in CF causing an ArgumentException. This work-around is from http://forums.microsoft.com/MSDN/ShowPost.aspx?PostID=32393&SiteID=1
                Font tempFont = new Font(aFont.Name, aFont.Size, aFont.Style);
                try
                {
                    textWidth = gr.MeasureString(sText, tempFont).Width;
                }
                finally
                {
                    tempFont.Dispose();
                }

            }
            // Short text without a backslash or carriage return needs no splitting and comes back
            // as one piece.
            if (sText.IndexOf(@"\") == -1 && sText.IndexOf("\r") == -1 && textWidth < nMaxWidth)
            {
                return new string[] { sText };
            }

            List<int> foundIndexes = new List<int>();
            int index = 0;

            // Every occurrence of every breaking string is collected. Two strings starting at the
            // same index, such as "\r" and a "\r\n" newline, give duplicate indexes, which later
            // yield empty pieces that RebuildString skips.
            foreach (string breakingString in breakingStrings)
            {
                int tempIndex = -1;

                index = sText.IndexOf(breakingString, tempIndex + 1, StringComparison.Ordinal);
                while (index != -1)
                {
                    foundIndexes.Add(index);
                    tempIndex = index;
                    index = sText.IndexOf(breakingString, tempIndex + 1, StringComparison.Ordinal);
                }
            }

            foundIndexes.Sort();

            // The last character is added as a final cut so the text after the last breaking
            // string is not lost.
            if (foundIndexes.Count == 0 || foundIndexes[foundIndexes.Count - 1] < sText.Length - 1)
            {
                foundIndexes.Add(sText.Length - 1);
            }

            index = -1;
            List<string> resultTexts = new List<string>();

            for (int i = 0; i < foundIndexes.Count; i++)
            {
                // Each piece runs from just after the previous cut up to and including the current
                // cut index.
                resultTexts.Add(sText.Substring(index + 1, foundIndexes[i] - index));
                index = foundIndexes[i];
            }

            return resultTexts.ToArray();
        }
        #endregion

        #region Stage 2: Splitting between the chars!

        /// <summary>
        /// Packs the pieces greedily into lines narrower than nMaxWidth, in the order given.
        /// </summary>
        private static string[] RebuildString(Graphics gr, string[] arrs, Font aFont, int nMaxWidth)
        {
            List<string> aLines = new List<string>();
            string strTestCombination = string.Empty;
            foreach (string sWord in arrs)
            {
                if (sWord.Length > 0)
                {
                    // A piece that is only a backslash or carriage return, which occurs when it
                    // directly follows another cut, ends the current line, even an empty one, and
                    // is itself dropped.
                    if (sWord == @"\" || sWord == "\r")
                    {
                        aLines.Add(strTestCombination);
                        strTestCombination = string.Empty;
                        continue;
                    }
                    SizeF fSize = gr.MeasureString(strTestCombination + sWord, aFont);
                    if (fSize.Width < nMaxWidth)
                    {
                        strTestCombination += sWord;
                    }
                    else
                    {
                        // When the accumulated line still fits on its own, it is emitted and the
                        // current piece starts the next line, even if that piece is too wide by
                        // itself; the next overflow then cuts it by characters.
                        if (strTestCombination != string.Empty)
                        {
                            SizeF fSizeTemp = gr.MeasureString(strTestCombination, aFont);
                            if (fSizeTemp.Width < nMaxWidth)
                            {
                                aLines.Add(strTestCombination);
                                strTestCombination = sWord;
                                continue;
                            }
                            else
                            {
                                // The accumulated line is too wide by itself, so it is cut
                                // character by character. The leftover becomes the new
                                // accumulator, and the current piece sWord is then appended to it.
                                strTestCombination = RecursivelyCreateWordFromChars(gr, aFont, nMaxWidth, aLines, strTestCombination);
                                if (strTestCombination == null)
                                {
                                    return new string[0]; // fail!
                                }
                                strTestCombination += sWord;
                                continue;
                            }
                        }
                        // Empty accumulator and an over-wide piece: the piece is cut by characters
                        // and the part that fits becomes the new accumulator.
                        strTestCombination = RecursivelyCreateWordFromChars(gr, aFont, nMaxWidth, aLines, sWord);
                    }
                }
            }
            if (strTestCombination != string.Empty)
            {
                aLines.Add(strTestCombination);
            }
            return aLines.ToArray();
        }

        /// <summary>
        /// Emits full lines of as many characters as fit, until the rest fits, and returns that
        /// rest. For example, with room for four characters, "abcdefghij" adds "abcd" and "efgh"
        /// and returns "ij". A character is accepted while the width is at most nMaxWidth, unlike
        /// the strict less-than used in RebuildString.
        /// </summary>
        private static string RecursivelyCreateWordFromChars(Graphics gr, Font aFont, int nMaxWidth, List<string> aLines, string text)
        {
            string word;
            string sRemainWord = text;
            do
            {
                word = string.Empty;
                int i;
                for (i = 0; i < sRemainWord.Length; i++)
                {
                    SizeF measure = gr.MeasureString(word + sRemainWord[i], aFont);
                    if (measure.Width > nMaxWidth)
                    {
                        break;
                    }
                    word = word + sRemainWord[i];
                }

                // Not even one character fits the width, so no progress is possible and null
                // signals failure.
                if (word.Length == 0)
                {
                    return null; // fail
                }

                aLines.Add(word);
                sRemainWord = sRemainWord.Remove(0, word.Length);
                SizeF remainMeasure = gr.MeasureString(sRemainWord, aFont);
                // The remainder is checked as a whole, so the loop ends as soon as it fits on one
                // line.
                if (remainMeasure.Width > nMaxWidth)
                {
                    continue;
                }

                break;
            } while (true);
            return sRemainWord;
        }
        #endregion

        /// <summary>
        /// Splits at any of the given chars: whitespace separators become tokens of their own,
        /// other separators stay attached to the text before them. For example, with ',' and ' ' as
        /// separators, "a,b c" gives "a,", "b", " ", "c". Adjacent separators produce empty strings
        /// between them.
        /// </summary>
        private static string[] Split(string sString, char[] brtStringSeperators)
        {
            List<string> result = new List<string>();

            int pos = 0;

            while (true)
            {
                int nextDelimPos = sString.IndexOfAny(brtStringSeperators, pos);
                if (nextDelimPos == -1)
                {
                    // no more delimiters, add the rest and exit the loop
                    result.Add(sString.Substring(pos));
                    break;
                }

                string str = sString.Substring(pos, nextDelimPos - pos);
                char sep = sString.Substring(nextDelimPos, 1)[0];

                if (char.IsWhiteSpace(sep))
                {
                    result.Add(str);
                    result.Add(sep.ToString());
                }
                else
                {
                    result.Add(str + sep);
                }

                // Scanning resumes after the separator, so each separator is consumed exactly
                // once.
                pos = nextDelimPos + 1;
            }
            return result.ToArray();
        }
    }
}
