using System;
using System.Collections.Generic;
using System.Text;
using System.Drawing;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Static helpers for classifying and parsing basic PDF tokens from raw bytes.
    /// </summary>
    internal class CosParser
    {
        protected CosParser()
            : base()
        {
        }

        #region White Spacce Tests

        // White-space characters (PDF Reference 3.2.1 Table 3.1) 
        /// Return true if character is a PDF white-space character
        internal static bool IsWhiteSpace(byte c)
        {
            return ((c == 0) || (c == 9) || (c == 10) || (c == 12) || (c == 13) || (c == 32));
        }

        // PDF Delimiter Character (PDF Reference 3.2.2 Table 3.2)
        internal static bool IsDelimiter(byte c)
        {
            return (
                    (c == (byte)'(') ||
                    (c == (byte)')') ||
                    (c == (byte)'<') ||
                    (c == (byte)'>') ||
                    (c == (byte)'[') ||
                    (c == (byte)']') ||
                    (c == (byte)'{') ||
                    (c == (byte)'}') ||
                    (c == (byte)'/')
                   );
        }

        ///
        /// Parse a Real number 
        ///
        internal static float[] ParseRealArray(byte[] data)
        {
            // cnvt byte to string
            String str = Encoding.ASCII.GetString(data, 0, data.Length);

            // Splitting on brackets and PDF white space leaves empty entries, which are skipped
            // below.
            String[] numbers = str.Split('[', ' ', ']', '\t', '\n', '\r', '\f', '\0');

            List<float> fArray = new List<float>();

            for (int i = 0; i < numbers.Length; ++i)
            {
                // A non-empty token that is not a valid number makes Parse throw a
                // FormatException.
                if (numbers[i].Trim() != "")
                    fArray.Add(Single.Parse(numbers[i],
                        NumberStyles.Float, CultureInfo.InvariantCulture));
            }

            return fArray.ToArray();
        }

        ///
        /// Parse a int number array 
        ///
        internal static int[] ParseIntArray(byte[] data)
        {
            //cnvt byte to string
            String str = Encoding.ASCII.GetString(data, 0, data.Length);

            // Same splitting rules as ParseRealArray. Tokens with a decimal point fail
            // Int32.Parse.
            String[] numbers = str.Split('[', ' ', ']', '\t', '\n', '\r', '\f', '\0');

            List<int> iArray = new List<int>();

            for (int i = 0; i < numbers.Length; ++i)
            {
                if (numbers[i].Trim() != "")
                    iArray.Add(Int32.Parse(numbers[i],
                        NumberStyles.Integer, CultureInfo.InvariantCulture));
            }

            return iArray.ToArray();
        }

        /// Parse float LLx, LLy, URx, URy from byte array containing 
        /// array like [llx, lly, urx, ury]
        internal static void ParseRectangle(byte[] data, out float fLlx,
            out float fLly, out float fUrx, out float fUry)
        {
            // missing values default to 0
            fLlx = fLly = fUrx = fUry = 0;

            // get llx lly urx ury from 3.8.3 Border arrays Rectangle p. 165
            // rectangle is normalized so min in LL and max in UR
            float[] values = ParseRealArray(data);

            // validate count
            if (values != null)
            {
                // If fewer than four values are present, the missing ones stay at 0.
                if (values.Length > 0)
                    fLlx = values[0];

                if (values.Length > 1)
                    fLly = values[1];

                if (values.Length > 2)
                    fUrx = values[2];

                if (values.Length > 3)
                    fUry = values[3];
                // default 0
            }

            // swap values to make sense if needed (some graphs outside the MB)
            float fTmp;

            // Swapping normalises the corners. For example, [10 20 0 5] becomes llx=0, lly=5,
            // urx=10, ury=20.
            if (fLlx > fUrx)
            {
                fTmp = fLlx;
                fLlx = fUrx;
                fUrx = fTmp;
            }

            if (fLly > fUry)
            {
                fTmp = fLly;
                fLly = fUry;
                fUry = fTmp;
            }
        }

        /// <summary>        
        /// Check if the data at the input position corresponds to the      
        /// start of one of the core PDF syntactic entities like:
        /// PDFBool, PDFNumber (0 > 10000000 or 0.00000001 0.1234567890)        
        /// PDFString, or PDFName
        /// </summary>        
        /// <param name="data">Data to check</param>       
        /// <returns>One of the syntactic entity types</returns>
        internal static CosTokenType GetSyntaxType(byte[] data)
        {
            return GetSyntaxType(data, 0, 0);
        }

        /// <summary>        
        /// Check if the data at the input position corresponds to the      
        /// start of one of the core PDF syntactic entities like:
        /// PDFBool, PDFNumber (0 > 10000000 or 0.00000001 0.1234567890)        
        /// PDFString, or PDFName
        /// </summary>        
        /// <param name="pos">Stream position</param>       
        /// <returns>One of the syntactic entity types</returns>
        internal static CosTokenType GetSyntaxType(byte[] data, int pos, int nestCount)
        {
            // Returns None for null data, or when only white space remains from pos onward.
            if (data == null)
                return CosTokenType.None;

            // pos is assumed to be within the array or at its end; a negative pos would throw.
            int pEnd = pos;

            while ((pEnd < data.Length) && IsWhiteSpace(data[pEnd]))
                pEnd++;

            if (pEnd >= data.Length)
                return CosTokenType.None;

            CosTokenType syntaxType = CosTokenType.None;

            byte c = data[pEnd];

            switch (c)
            {
                case (byte)'%':
                    syntaxType = CosTokenType.Comment;
                    break;
                case (byte)'/':
                    syntaxType = CosTokenType.Name;
                    break;
                case (byte)'[':
                    syntaxType = CosTokenType.Array;
                    break;
                case (byte)'<':
                    if (pEnd + 1 < data.Length)
                    {
                        // "<<" starts a dictionary, and a single '<' starts a hex string. A lone
                        // '<' as the last byte is Invalid.
                        if (data[pEnd + 1] == c)
                            syntaxType = CosTokenType.Dictionary;
                        else
                            syntaxType = CosTokenType.String;
                    }
                    else
                    {
                        syntaxType = CosTokenType.Invalid;
                    }
                    break;
                case (byte)'#':
                case (byte)'(':
                    syntaxType = CosTokenType.String;
                    break;
                case (byte)'.':
                case (byte)'0':
                case (byte)'1':
                case (byte)'2':
                case (byte)'3':
                case (byte)'4':
                case (byte)'5':
                case (byte)'6':
                case (byte)'7':
                case (byte)'8':
                case (byte)'9':
                case (byte)'-':

                    // Skips to the end of the numeric token before looking at what follows it.
                    do
                        pEnd++;
                    while ((pEnd < data.Length) && !IsWhiteSpace(data[pEnd])
                            && !IsDelimiter(data[pEnd]));

                    // A number at the end of the data, or one followed directly by a delimiter, is
                    // just a number.
                    if ((pEnd == data.Length) || IsDelimiter(data[pEnd]))
                        syntaxType = CosTokenType.Number;
                    else if (nestCount < 2)
                    {
                        // Looks ahead up to two tokens. "1 0 R" reaches 'R' at nestCount 2 and
                        // yields IndirectReference, and "1 0 obj" yields ObjectStart. Any other
                        // result collapses back to Number.
                        syntaxType = GetSyntaxType(data, pEnd, nestCount + 1);

                        if ((syntaxType != CosTokenType.Number) &&
                            (syntaxType != CosTokenType.IndirectReference) &&
                            (syntaxType != CosTokenType.ObjectStart))
                        {
                            syntaxType = CosTokenType.Number;
                        }
                    }
                    else
                        syntaxType = CosTokenType.Number;
                    break;

                case (byte)'R':
                case (byte)'r':
                    // 'R' counts as a reference only when reached as the third token of a number
                    // look-ahead.
                    if (nestCount == 2)
                        syntaxType = CosTokenType.IndirectReference;
                    else
                        syntaxType = CosTokenType.Invalid;
                    break;
                case (byte)'F':
                case (byte)'T':
                case (byte)'f':
                case (byte)'t':
                    // Each keyword test checks the length first, so a short buffer yields Invalid
                    // rather than an out-of-range read.
                    bool bTrue = ((pEnd + 3 < data.Length) &&
                                (data[pEnd] == 't') && (data[pEnd + 1] == 'r') &&
                                (data[pEnd + 2] == 'u') && (data[pEnd + 3] == 'e'));

                    bool bFalse = ((pEnd + 4 < data.Length) &&
                                   (data[pEnd] == 'f') && (data[pEnd + 1] == 'a') &&
                                   (data[pEnd + 2] == 'l') && (data[pEnd + 3] == 's') && (data[pEnd + 4] == 'e'));

                    // These checks accept only lowercase, so an uppercase 'T' or 'F' start always
                    // ends up Invalid.
                    bool bTrailer = ((pEnd + 6 < data.Length) &&
                        (data[pEnd] == 't') && (data[pEnd + 1] == 'r') &&
                        (data[pEnd + 2] == 'a') && (data[pEnd + 3] == 'i') &&
                        (data[pEnd + 4] == 'l') && (data[pEnd + 5] == 'e') &&
                        (data[pEnd + 6] == 'r'));

                    if (bTrue || bFalse)
                        syntaxType = CosTokenType.Boolean;
                    else if (bTrailer)
                        syntaxType = CosTokenType.Trailer;
                    else
                        syntaxType = CosTokenType.Invalid;
                    break;

                case (byte)'e':
                    bool bEndObj = ((pEnd + 5 < data.Length) &&
                        (data[pEnd] == 'e') && (data[pEnd + 1] == 'n') && (data[pEnd + 2] == 'd') &&
                        (data[pEnd + 3] == 'o') && (data[pEnd + 4] == 'b') && (data[pEnd + 5] == 'j'));

                    if (bEndObj)
                        syntaxType = CosTokenType.ObjectEnd;
                    else
                        syntaxType = CosTokenType.Invalid;

                    break;
                case (byte)'o':
                    bool b = ((pEnd + 2 < data.Length) &&
                        (data[pEnd] == 'o') && (data[pEnd + 1] == 'b') && (data[pEnd + 2] == 'j'));

                    if (b)
                        syntaxType = CosTokenType.ObjectStart;
                    else
                        syntaxType = CosTokenType.Invalid;

                    break;

                case (byte)'{':
                    syntaxType = CosTokenType.PostscriptFunction;
                    break;

                case (byte)'n':
                    bool bNull = ((pEnd + 3 < data.Length) &&
                                  (data[pEnd] == 'n') && (data[pEnd + 1] == 'u') && (data[pEnd + 2] == 'l') &&
                                  (data[pEnd + 3] == 'l'));

                    if (bNull)
                        syntaxType = CosTokenType.Null;
                    else
                        syntaxType = CosTokenType.Invalid;
                    break;
                default:
                    syntaxType = CosTokenType.Invalid;
                    break;
            }

            return syntaxType;
        }

        /// <summary>
        /// Get the first number in the input buffer
        /// </summary>
        /// <param name="data">bute adata to parse</param>
        /// <param name="pos">position to start searching for the number</param>
        /// <param name="end">position where the number ends</param>
        /// <returns>floating point realization of the number</returns>
        internal static double ParseNumber(byte[] data, int pos, out int end)
        {
            // Reads one token after any leading white space. The end index points at the first
            // white-space or delimiter byte after it.
            int pStart = pos;

            // skip leading whitespace
            while ((pStart < data.Length) && IsWhiteSpace(data[pStart]))
                pStart++;

            // assume to end, then back out
            end = pStart;

            while ((end < data.Length) &&
                (!IsWhiteSpace(data[end]) && !IsDelimiter(data[end])))
                end++;

            // copy string
            byte[] numData = new byte[end - pStart];

            Array.Copy(data, pStart, numData, 0, numData.Length);

            // cnvt byte to string
            String str = Encoding.ASCII.GetString(numData, 0, numData.Length);

            // was double, but wanna fit all ints
            double value = 0;
            try
            {
                // A token that cannot be parsed, including an empty one, reaches ReportError. That
                // call always throws, so the value is never returned as 0.
                value = double.Parse(str, CultureInfo.InvariantCulture);
            }
            catch
            {
                ReportError("Can not parse numerical value.", data, pos);
            }

            return value;
        }

        /// <summary>        
        /// Throws a PDFParserException 
        /// </summary>        
        /// <param name="preamble">String to be displayed prior to the data dump</param>  
        /// <param name="data">byte array representing the PDF document being parsed</param> 
        /// <param name="pos">Location in the byte array where parsing started</param>
        internal static void ReportError(string preamble, byte[] data, int pos)
        {
            // The whole buffer is embedded as Base64, so the exception message grows with the
            // input size.
            string asBase64 = Convert.ToBase64String(data);
            throw new PDFParserException(string.Format(CultureInfo.InvariantCulture, "\r\n{0}\r\nData: {1}\r\nStart: {2}", preamble, asBase64, pos));
        }
        #endregion
    }
}
