using System;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// The implementation of the Boyer-Moore string searching algorithm, optimized for a byte array.
    /// </summary>
    internal class BoyerMoore
    {
        /// <summary>
        /// Object constructor.
        /// </summary>
        public BoyerMoore()
        {
        }

        /// <summary>
        /// Searches in <i>text</i>, beginning with the element at position <i>startPos</i>, for a byte array the characters in the <i>pattern</i>.
        /// </summary>
        /// <param name="pattern">Byte array that represents the searched pattern.</param>
        /// <param name="text">Byte array where we search for the pattern.</param>
        /// <param name="startPos">The position in the <i>text</i> from where we start searching.</param>
        /// <returns>The position of the first matching array element of the <i>text</i>.</returns>
        public static int Search(byte[] pattern, byte[] text, int startPos)
        {
            int j, position, textLength;
            int[] offset;

            offset = BuildShiftTable(pattern);

            textLength = text.Length;
            j = pattern.Length;

            // position is one past the text byte being compared. The pattern's end starts aligned
            // at startPos + pattern.Length, and matching runs right to left.
            position = j + startPos;

            if (position > textLength)
                return -1;

            do
            {
                byte s = text[position - 1];
                byte p = pattern[j - 1];
                if (s == p)
                {
                    position--;
                    j--;
                }
                else
                {
                    // On a mismatch, the shift is the larger of the matched count plus one and the
                    // table entry for the text byte.
                    if (pattern.Length - j + 1 > offset[text[position - 1]])
                        position += pattern.Length - j + 1;
                    else
                        position += offset[text[position - 1]];
                    j = pattern.Length;
                }
            } while (j >= 1 && position <= textLength);

            if (position >= textLength)
                return -1;
            else
                return position;
        }

        /// <summary>
        /// Generates an integer array of length 256 which is used as a hash array for the searched pattern.
        /// </summary>
        /// <param name="pattern">The pattern that is searched.</param>
        /// <returns>The hashing table, as an array of <i>integer</i>s.</returns>
        private static int[] BuildShiftTable(byte[] pattern)
        {
            int[] offset = new int[256];

            for (int i = 0; i < 256; i++)
                offset[i] = pattern.Length;

            // Later occurrences overwrite earlier ones, so each byte maps to its distance from the
            // pattern end; for "abcab", a is 1, b is 0, c is 2 and all others 5.
            for (int j = 1; j <= pattern.Length; j++)
                offset[pattern[j - 1]] = pattern.Length - j;

            return offset;
        }
    }
}
