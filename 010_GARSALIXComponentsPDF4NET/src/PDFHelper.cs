/*
 * Provides static helpers for reading and writing PDF data: it builds the file header, writes
 * ASCII text, decodes stream filters (ASCII85, run-length, ASCIIHex, Flate, LZW) and undoes TIFF
 * and PNG row predictors. It also routes bytes through a security manager for encryption, escapes
 * PDF names and HTML entities, and guesses a script family from text. DecodeFilters chains the
 * ASCII85, Flate and LZW decoders in the order the filter string lists them. DecodeImagePredictor
 * and DecodePredictor are separate calls, meant for the decompressed bytes. Most byte-array
 * helpers return null when given null, so a null can travel along a chain of calls. The only
 * shared state is the static random generator.
 */
using System;
using System.IO;
using System.Text;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET
{
    internal class PDFHelper
    {
        /// <summary>
        /// Every other member is static, and this constructor does nothing.
        /// </summary>
        internal PDFHelper()
        {
        }
        /// <summary>
        /// One generator is created when the class is first used and serves every caller, so
        /// successive calls continue a single sequence instead of reseeding.
        /// </summary>
        private static System.Random random = new System.Random();
        /// <summary>
        /// Returns System.Random.Next, a non-negative int below int.MaxValue.
        /// </summary>
        static internal int NextRandom()
        {
            return random.Next();
        }

        /// <summary>
        /// Builds a 23-byte header: ten ASCII characters "%PDF-x.y\n%", eight fixed bytes, four
        /// bytes taken from the running assembly's version, and a closing newline.
        /// </summary>
        internal static byte[] GetPdfHeader(string pdfVersion)
        {
            System.Reflection.Assembly executingAssembly = System.Reflection.Assembly.GetExecutingAssembly();
            System.Version version = executingAssembly.GetName().Version;

            // The size is fixed at 23: 10 text bytes + 8 fixed bytes + 4 version bytes + 1
            // newline.
            byte[] header = new byte[23];
            // Exactly ten characters are copied. "%PDF-" and "\n%" take seven, so pdfVersion must
            // have three characters. For "1.4" the bytes are "%PDF-1.4\n%". A shorter version
            // string makes GetBytes throw, and a longer one pushes the trailing "\n%" past the
            // copied range.
            Encoding.ASCII.GetBytes("%PDF-" + pdfVersion + "\n%", 0, 10, header, 0);
            // These eight bytes are all above 127. In PDF, a comment line holding such bytes right
            // after the version line signals that the file contains binary data.
            header[10] = 0xD0;
            header[11] = 0xC4;
            header[12] = 0xC6;
            header[13] = 0xB4;
            header[14] = 0xCE;
            header[15] = 0xC5;
            header[16] = 0xD4;
            header[17] = 0xA0;
            header[18] = (byte) (128 + version.Major);
            header[19] = (byte) (128 + version.Minor) ;
            header[20] = (byte) (128 + version.Build);
            header[21] = (byte) (128 + version.Revision);
            // Ends the binary comment line opened by the '%' at index 9.
            header[22] = (byte) '\n';

            return header;
        }

        /// <summary>
        /// Encodes the string with Encoding.ASCII, which writes '?' for any character outside
        /// 0-127, and writes all the bytes to the stream at its current position.
        /// </summary>
        internal static void WriteAscii(Stream str, string s)
        {
            byte[] b = Encoding.ASCII.GetBytes(s);
            str.Write(b, 0, b.Length);
        }

        internal static bool IsNullOrEmpty(string s)
        {
            return s == null || s.Length == 0;
        }

        /// <summary>
        /// Reads length bytes starting at offset as an unsigned big-endian number, starting with
        /// the last byte. For bytes 0x01 0x02 and length 2, the result is 2*1 + 1*256 = 258. With
        /// four bytes and a first byte of 0x80 or more, the int wraps to a negative value, and
        /// lengths over four overflow.
        /// </summary>
        internal static int ReadBigEndian(byte[] data, int offset, int length)
        {
            int n = 0;
            int shift = 1;
            for (int i = length - 1; i >= 0; i--)
            {
                n += data[offset + i] * shift;
                shift *= 256;
            }
            return n;
        }

        /// <summary>
        /// Writes the top count bytes of the low 32 bits of source, most significant first. For
        /// source 0x11223344 and count 2, it writes 0x11 and 0x22. The ASCII85 decoder uses this
        /// for full groups (count 4) and for a short final group.
        /// </summary>
        internal static void WriteHighBytes(MemoryStream stm, long source, int count)
        {
            // A count outside 1 to 4 matches no case, so nothing is written.
            switch (count)
            {
                case 1:
                    stm.WriteByte((byte)(source >> 24));
                    break;

                case 2:
                    stm.WriteByte((byte)(source >> 24));
                    stm.WriteByte((byte)(source >> 16));
                    break;

                case 3:
                    stm.WriteByte((byte)(source >> 24));
                    stm.WriteByte((byte)(source >> 16));
                    stm.WriteByte((byte)(source >> 8));
                    break;

                case 4:
                    stm.WriteByte((byte)(source >> 24));
                    stm.WriteByte((byte)(source >> 16));
                    stm.WriteByte((byte)(source >> 8));
                    stm.WriteByte((byte)(source));
                    break;
            }
        }

        /// <summary>
        /// Decodes ASCII85 text. Every five digits '!'..'u' form a base-85 number that becomes four
        /// bytes, 'z' stands for four zero bytes, and "~&gt;" ends the data. Bytes after the end
        /// marker are ignored.
        /// </summary>
        internal static byte[] DecodeAscii85(byte[] data)
        {
            if (data == null)
            {
                return null;
            }

            // Place values 85^4, 85^3, 85^2, 85^1 and 85^0, indexed by a digit's position inside
            // its five-digit group.
            long[] ascii85powers = new long[] { 52200625L, 614125L, 7225L, 85L, 1L};

            MemoryStream result = new MemoryStream();
            long groupValue = 0;
            int szGroup = 0;
            bool blnLoop = false;
            for (int i = 0; i < data.Length; i++)
            {
                int b = data[i];

                // Whitespace bytes, plus the listed 0 and 177, are skipped without affecting the
                // group position.
                switch (b)
                {
                    case 0:
                    case 8:
                    case 9:
                    case 10:
                    case 12:
                    case 13:
                    case 32:  /* white space */
                    case 177:
                        break;
                    // A '~' is accepted as the end marker when it is the last input byte or is
                    // followed by '>'. Any other '~' throws PDFParserException.
                    case '~':
                        if (i == data.Length - 1 ||
                            (i + 1 < data.Length)
                            && data[i + 1] == '>')
                        {
                            // A short final group of n digits (n from 1 to 4) adds the place value
                            // of its last digit and writes n-1 high bytes. For example, three
                            // digits give szGroup 2, add 85^2, and emit two bytes. A single
                            // leftover digit emits nothing.
                            if (szGroup > 0)
                            {
                                szGroup--;
                                groupValue += ascii85powers[szGroup];
                                WriteHighBytes(result, groupValue, szGroup);
                            }
                            // Setting this flag makes the check after the switch leave the loop,
                            // so nothing after the marker is decoded.
                            blnLoop = true;
                        }
                        else
                        {
                            throw new PDFParserException("~ without > in ASCII85 stream.");
                        }
                        break;
                    // 'z' is only valid between groups. Inside a partly read group it throws
                    // instead of emitting.
                    case 'z':
                        if (szGroup != 0)
                        {
                            throw new PDFParserException("z inside ASCII85 5bytes packet");
                        }
                        WriteHighBytes(result, 0, 4);
                        break;
                    default:
                        // Only characters '!' (33) through 'u' (117) are base-85 digits. Anything
                        // else not handled above throws.
                        if (b < '!' || b > 'u')
                        {
                            throw new PDFParserException(string.Format("Bad character in ASCII85 stream: {0:c}", b));
                        }

                        // Adds the digit's value (0-84) times the place value for its position,
                        // then moves to the next position. For example, '#' in the first position
                        // adds 2 * 52200625.
                        groupValue += (b - '!') * ascii85powers[szGroup++];

                        // After five digits the group is complete. Its four bytes are written and
                        // the accumulator is reset for the next group.
                        if (szGroup == 5)
                        {
                            WriteHighBytes(result, groupValue, 4);
                            szGroup = 0; groupValue = 0;
                        }

                        break;
                }

                if (blnLoop == true)
                {
                    break;
                }

            }

            // If the input ends without '~', a pending short group is not written.
            return result.ToArray();
        }

        /// <summary>
        /// Decodes PDF run-length data. A length byte below 128 is followed by that many plus one
        /// literal bytes. A byte above 128 repeats the next byte 257 minus that value times. The
        /// byte 128 ends the data.
        /// </summary>
        internal static byte[] DecodeRunLength(byte[] data)
        {
            if (data == null)
            {
                return null;
            }

            MemoryStream stm = new MemoryStream();
            for (int i = 0; i < data.Length; i++)
            {
                int b = data[i];
                if (b < 128)
                {
                    // literal run
                    int count = Math.Min(b + 1, data.Length - i - 1);
                    if (count > 0)
                    {
                        stm.Write(data, i + 1, count);
                    }
                    // Jumps over the literal bytes. The loop's i++ then lands on the next length
                    // byte, and the loop ends if the jump passes the end.
                    i = i + b + 1;
                }
                else if (b > 128)
                {
                    // replicating run
                    if (i + 1 >= data.Length)
                    {
                        // A repeat header in the last position has no byte to repeat, so decoding
                        // stops.
                        break;
                    }
                    byte c = data[i + 1];
                    // Runs from 2 to 128 copies. For example, b = 254 gives 3 copies, and b = 129
                    // gives 128.
                    for (int j = 0; j < 257 - b; j++)
                    {
                        stm.WriteByte(c);
                    }
                    // Together with the loop increment, this skips the repeated byte.
                    i++;
                }
                else
                {
                    // The value 128 marks end of data. Anything after it is ignored.
                    break;
                }
            }

            return stm.ToArray();
        }

        /// <summary>
        /// Turns each pair of input bytes into one byte, high digit first, so "4A" gives 4*16 + 10
        /// = 74. Every input byte is taken as a digit: whitespace or a '&gt;' marker is not
        /// skipped, and an odd final byte is dropped.
        /// </summary>
        internal static byte[] DecodeAsciiHex(byte[] data)
        {
            if (data == null)
            {
                return null;
            }

            byte[] bHexStr = new byte[data.Length / 2];
            for (int i = 0; i < bHexStr.Length; i++)
            {
                // Pair i uses bytes 2i and 2i+1.
                bHexStr[i] = (byte)(HexDigitValue(data[2 * i]) * 16 + HexDigitValue(data[2 * i + 1]));
            }

            return bHexStr;
        }

        /// <summary>
        /// Maps '0'-'9', 'A'-'F' and 'a'-'f' to 0-15. Every other byte maps to 0 without an error.
        /// </summary>
        private static byte HexDigitValue(byte c)
        {
            byte value = 0;

            if (c >= '0' && c <= '9')
            {
                value = (byte)(c - (byte)'0');
            }
            else if (c >= 'A' && c <= 'F')
            {
                value = (byte)(c - (byte)'A' + 10);
            }
            else if (c >= 'a' && c <= 'f')
            {
                value = (byte)(c - (byte)'a' + 10);
            }
            return value;
        }

        /// <summary>
        /// Inflates zlib data by reading the ZlibInputStream in chunks into a MemoryStream. Any
        /// exception while decoding makes the method return null instead of throwing.
        /// </summary>
        internal static byte[] DecodeFlate(byte[] data)
        {
            if (data == null)
            {
                return null;
            }

            try
            {
                MemoryStream outStm = new MemoryStream();
                IO.ZlibInputStream zlibStm = new IO.ZlibInputStream(new MemoryStream(data));
                // num is both the buffer size and the count requested from each Read. After a
                // short read, later reads ask for at most that many bytes. The loop ends when Read
                // returns zero or less.
                int num = 2048;
                byte[] decompressedData = new byte[num];
                while (true)
                {
                    num = zlibStm.Read(decompressedData, 0, num);
                    if (num <= 0)
                    {
                        break;
                    }
                    outStm.Write(decompressedData, 0, num);
                }
                // NOTE: DO NOT call Flush here
                zlibStm.Close();
                return outStm.ToArray();
            }
            catch
            { 
                // Callers see null for damaged compressed data. In DecodeFilters, that null passes
                // through any later filter, and the final result is null.
                return null;
            }
        }

        /// <summary>
        /// Hands the whole buffer to a fresh LzwDecoder, so no decoder state is shared between
        /// calls.
        /// </summary>
        internal static byte[] DecodeLzw(byte[] data)
        {
            if (data == null)
            {
                return null;
            }

            IO.LzwDecoder decoder = new IO.LzwDecoder();
            return decoder.Decode(data);
        }

        /// <summary>
        /// Applies the named decoders in the order they appear in a PDF filter value, such as
        /// "[/ASCII85Decode /FlateDecode]". Names are matched case-insensitively. filter must not
        /// be null.
        /// </summary>
        internal static byte[] DecodeFilters(byte[] data, string filter)
        {
            if (data == null)
            {
                return null;
            }

            // Splitting on spaces, brackets and slashes leaves bare names plus empty strings, and
            // the empty strings match no name.
            string[] filters = filter.Split(' ', '[', ']', '/');
            // Only ASCII85Decode, FlateDecode and LZWDecode are acted on. Other names, including
            // RunLengthDecode and ASCIIHexDecode, leave the data unchanged here. A name listed
            // twice is applied twice.
            for (int i = 0; i < filters.Length; i++)
            {
                if (filters[i].Trim().ToLower() == "ascii85decode")
                {
                    data = DecodeAscii85(data);
                }

                if (filters[i].Trim().ToLower() == "flatedecode")
                {
                    data = DecodeFlate(data);
                }

                if (filters[i].Trim().ToLower() == "lzwdecode")
                {
                    data = DecodeLzw(data);
                }
            }

            return data;
        }

        /// <summary>
        /// Reverses predictor encoding on image rows. Predictor 2 is the TIFF horizontal predictor.
        /// Predictors 10 and above are PNG filters with a filter-type byte at the start of every
        /// row. Any other combination, including PNG data with bitsPerComponent other than 1, 4 or
        /// 8, returns data unchanged.
        /// </summary>
        internal static byte[] DecodeImagePredictor(byte[] data, int predictor, int bitsPerComponent, int columns, int height, int colors)
        {
            byte[] result = data;
            // The TIFF branch treats every byte as one sample, whatever bitsPerComponent is, and
            // rows are columns*colors bytes long with no type byte.
            if (predictor == 2)
            {
                result = new byte[data.Length];
                // A row is decoded only if all of it is present. Bytes of a trailing partial row
                // stay zero in result.
                for (int y = 0; y < height && (y + 1) * columns * colors <= data.Length; y++)
                {
                    // The first pixel of a row has no left neighbour, so its samples are copied as
                    // stored.
                    if (colors >= 1)
                        result[y * columns * colors] = data[y * columns * colors];
                    if (colors >= 3)
                    {
                        result[y * columns * colors + 1] = data[y * columns * colors + 1];
                        result[y * columns * colors + 2] = data[y * columns * colors + 2];
                    }
                    if (colors >= 4)
                        result[y * columns * colors + 3] = data[y * columns * colors + 3];
                    // Each later sample is the stored difference plus the same sample of the
                    // previous pixel, mod 256. With one colour, stored row 10, 5, 250 decodes to
                    // 10, 15, 9.
                    for (int x = 1; x < columns; x++)
                    {
                        if (colors == 1)
                        {
                            result[y * columns + x] = (byte)((data[y * columns + x] + result[y * columns + x - 1]) & 255);
                        }
                        if (colors > 1)
                        {
                            result[y * columns * colors + colors * x] = (byte)((data[y * columns * colors + colors * x] + result[y * columns * colors + colors * (x - 1)]) & 255);
                        }
                        if (colors >= 3)
                        {
                            result[y * columns * colors + colors * x + 1] = (byte)((data[y * columns * colors + colors * x + 1] + result[y * columns * colors + colors * (x - 1) + 1]) & 255);
                            result[y * columns * colors + colors * x + 2] = (byte)((data[y * columns * colors + colors * x + 2] + result[y * columns * colors + colors * (x - 1) + 2]) & 255);
                        }
                        if (colors >= 4)
                        {
                            result[y * columns * colors + colors * x + 3] = (byte)((data[y * columns * colors + colors * x + 3] + result[y * columns * colors + colors * (x - 1) + 3]) & 255);
                        }
                    }
                }
            }
            // PNG predictors: the filter type byte (0 none, 1 sub, 2 up, 3 average, 4 Paeth) is
            // read per row, whatever value above 10 predictor has.
            if (predictor >= 10)
            {
                // For 1-bit samples the method works on packed bytes. The left neighbour is the
                // previous byte and the upper neighbour is the byte one row back.
                if (bitsPerComponent == 1)
                {
                    byte ftype = 0;
                    // Row length in bits, including 8 bits for the filter type byte.
                    int rowlength = columns * colors + 8;
                    int bytesPerPixel = columns * colors;
                    // bytesPerPixel actually holds the unpacked row length in bytes. For one
                    // colour that is the bits rounded up to whole bytes, so 10 columns take 2
                    // bytes. With more colours it stays columns*colors.
                    if (colors == 1)
                        bytesPerPixel = (columns + 7) / 8;
                    // Rounds the bit length up to whole bytes. For 10 columns and 1 colour,
                    // rowlength is 18, which gives 3 bytes: one type byte and two data bytes.
                    int bytesPerRow = rowlength / 8;
                    if (bytesPerRow * 8 < rowlength)
                        bytesPerRow++;
                    int destIdx = 0;
                    // Output rows are packed end to end, so the byte above result[d] is result[d -
                    // bytesPerPixel].
                    result = new byte[height * bytesPerPixel];
                    bool firstRow = false;
                    int currentRow = -1;
                    int currentRowIdx = 0;
                    for (int idx = 0; idx < data.Length; ++idx)
                    {
                        // The first byte of each input row is its filter type. It is not copied,
                        // and it resets the per-row position and the first-byte flag.
                        if (idx % bytesPerRow == 0)
                        {
                            ftype = data[idx];
                            firstRow = true;
                            currentRow++;
                            currentRowIdx = 0;
                        }
                        else
                        {
                            currentRowIdx++;
                            // Decoding stops once the output is full, so extra input rows are
                            // ignored.
                            if (destIdx >= result.Length)
                            {
                                break;
                            }
                            switch (ftype)
                            {
                                case 0:
                                    result[destIdx] = data[idx];
                                    destIdx++;
                                    break;
                                // Sub: adds the previous output byte, except for the first data
                                // byte of a row, which has no left neighbour.
                                case 1:
                                    {
                                        short b = 0;
                                        short gval = data[idx];
                                        if (!firstRow && destIdx - 1 < result.Length)
                                        {
                                            b = result[destIdx - 1];
                                        }
                                        else
                                        {
                                            firstRow = false;
                                        }
                                        b += gval;
                                        if (destIdx < result.Length)
                                            result[destIdx] = (byte)(b & 0xff);
                                        destIdx++;
                                        break;
                                    }
                                // Up: adds the byte one output row above. The first row uses 0.
                                case 2:
                                    {
                                        //get upper row bytes
                                        int b = 0;
                                        int gval = data[idx];
                                        if (currentRow > 0 && destIdx >= bytesPerPixel)
                                        {
                                            b = result[destIdx - bytesPerPixel];
                                        }
                                        b += gval;
                                        if (destIdx < result.Length)
                                            result[destIdx] = (byte)(b & 0xff);
                                        destIdx++;
                                        break;
                                    }
                                // Average: adds half the sum of left and above, rounded down. The
                                // left value counts only from the second data byte of a row.
                                case 3:
                                    {
                                        byte left = 0;
                                        byte above = 0;
                                        if (currentRowIdx - 1 > 0 && destIdx > 0)
                                            left = result[destIdx - 1];
                                        if (currentRow > 0 && destIdx >= bytesPerPixel)
                                            above = result[destIdx - bytesPerPixel];
                                        short gval = data[idx];
                                        int b = gval + (left + above) / 2;
                                        result[destIdx] = (byte)(b & 0xff);
                                        destIdx++;
                                        break;
                                    }
                                // Paeth: adds whichever of left, above and upper-left
                                // PaethPredictor picks. Each neighbour is 0 where it would fall
                                // outside the row or before the first row.
                                case 4:
                                    {
                                        byte left = 0;
                                        byte above = 0;
                                        byte upperLeft = 0;
                                        if (currentRowIdx - 1 > 0 && destIdx > 0)
                                            left = result[destIdx - 1];
                                        if (currentRow > 0 && destIdx >= bytesPerPixel)
                                            above = result[destIdx - bytesPerPixel];
                                        if (currentRowIdx - 1 > 0 && currentRow > 0 && destIdx > bytesPerPixel)
                                            upperLeft = result[destIdx - bytesPerPixel - 1];
                                        short gval = data[idx];
                                        int b = PaethPredictor(left, above, upperLeft);
                                        b += gval;
                                        result[destIdx] = (byte)(b & 0xff);
                                        destIdx++;
                                        break;
                                    }
                            }
                        }
                    }
                }
                // For 4-bit samples, each row is unfiltered as packed bytes and then split into
                // one output byte per sample, high nibble first.
                if (bitsPerComponent == 4)
                {
                    // bytesPerPixel is really the input row length: half the sample count rounded
                    // up, plus the type byte. Three one-colour columns give 1.5 + 0.5 = 2, so 3
                    // bytes per row.
                    int bytesPerPixel = (int)((double)(columns * colors) / 2.0 + .5) + 1;
                    int rows = data.Length / bytesPerPixel;
                    result = new byte[height * columns * colors];
                    int destIdx = 0;
                    // Bytes per whole pixel for the filters' left neighbour, rounded up to at
                    // least 1. Three colours of 4 bits give (12 + 7) / 8 = 1, and four colours
                    // give 2.
                    int filterBpp = (colors * 4 + 7) / 8;
                    // The row above starts as all zeros, so Up, Average and Paeth on the first row
                    // use 0 for above.
                    byte[] prior = new byte[bytesPerPixel];
                    for (int r = 0; r < rows; r++)
                    {
                        byte ftype = data[r * bytesPerPixel];
                        int idx = 0;
                        byte[] cur = new byte[bytesPerPixel];
                        for (int idx2 = 1; idx2 < bytesPerPixel; idx2++)
                        {
                            byte val = data[r * bytesPerPixel + idx2];
                            // cur and prior keep the type byte at index 0. A left neighbour exists
                            // only when idx2 is more than filterBpp past it.
                            byte leftVal = idx2 > filterBpp ? cur[idx2 - filterBpp] : (byte)0;
                            byte upVal = prior[idx2];
                            byte upLeftVal = idx2 > filterBpp ? prior[idx2 - filterBpp] : (byte)0;
                            switch (ftype)
                            {
                                case 0: //none
                                    break;
                                case 1: //sub
                                    val = (byte)((val + leftVal) & 0xff);
                                    break;
                                case 2: //up
                                    val = (byte)((val + upVal) & 0xff);
                                    break;
                                case 3: //average
                                    val = (byte)((val + (leftVal + upVal) / 2) & 0xff);
                                    break;
                                case 4: //paeth
                                    val = (byte)((val + PaethPredictor(leftVal, upVal, upLeftVal)) & 0xff);
                                    break;
                                // An unknown filter type skips to the next byte. cur keeps 0 there
                                // and no samples are written for that byte.
                                default:
                                    continue;
                            }
                            cur[idx2] = val;
                            // Each decoded byte gives up to two samples. Samples past
                            // columns*colors, such as the pad nibble of an odd row, or past the
                            // output, are discarded.
                            byte a = (byte)((val >> 4) & 0xf);
                            if (idx < columns * colors && destIdx < result.Length)
                            {
                                result[destIdx] = a;
                                destIdx++;
                                idx++;
                            }
                            byte b = (byte)(val & 0xf);
                            if (idx < columns * colors && destIdx < result.Length)
                            {
                                result[destIdx] = b;
                                destIdx++;
                                idx++;
                            }
                        }
                        // The decoded row, not the raw one, becomes the row above for the next
                        // row.
                        prior = cur;
                    }
                }
                // For 8-bit samples each byte is one sample. The left neighbour is the same sample
                // of the previous pixel, colors bytes back.
                if (bitsPerComponent == 8)
                {
                    // Input row length: columns*colors samples plus the type byte. Output rows
                    // omit the type byte.
                    int bytesPerPixel = (columns * colors) + 1;
                    int bytesPerRow = (columns * colors);
                    result = new byte[height * bytesPerRow];
                    // Only complete input rows within height are decoded. Missing rows stay zero.
                    for (int gy = 0; gy < height && (gy + 1) * bytesPerPixel <= data.Length; gy++)
                    {
                        byte ftype = data[gy * bytesPerPixel];
                        for (int x = 0; x < bytesPerRow; x++)
                        {
                            switch (ftype)
                            {
                                case 0:
                                    result[gy * bytesPerRow + x] = data[gy * bytesPerPixel + x + 1];
                                    break;
                                case 1:
                                    int b = 0x0;
                                    short gval = data[gy * bytesPerPixel + x + 1];
                                    // The first pixel of a row has no left neighbour, so sub adds
                                    // 0 there.
                                    if (x >= colors)
                                    {
                                        b = result[gy * bytesPerRow + x - colors];
                                    }
                                    b += gval;
                                    byte bval = (byte)(b & 0xff);
                                    result[gy * bytesPerRow + x] = bval;
                                    break;
                                case 2:
                                    gval = data[gy * bytesPerPixel + x + 1];
                                    b = 0x0;
                                    if (gy > 0)
                                    {
                                        b = result[(gy - 1) * bytesPerRow + x];
                                    }
                                    b += gval;
                                    bval = (byte)(b & 0xff);
                                    result[gy * bytesPerRow + x] = bval;
                                    break;
                                case 3:
                                    byte leftAvg = x >= colors ? result[gy * bytesPerRow + x - colors] : (byte)0;
                                    byte aboveAvg = gy > 0 ? result[(gy - 1) * bytesPerRow + x] : (byte)0;
                                    gval = data[gy * bytesPerPixel + x + 1];
                                    b = gval + (leftAvg + aboveAvg) / 2;
                                    bval = (byte)(b & 0xff);
                                    result[gy * bytesPerRow + x] = bval;
                                    break;
                                case 4:
                                    byte left = 0;
                                    byte above = 0;
                                    byte upperLeft = 0;
                                    if (x >= colors)
                                    {
                                        left = result[gy * bytesPerRow + x - colors];
                                    }
                                    if (gy > 0)
                                    {
                                        above = result[(gy - 1) * bytesPerRow + x];
                                    }
                                    // Upper-left exists only when both left and above exist.
                                    if (x >= colors && gy > 0)
                                    {
                                        int gp = (gy - 1) * bytesPerRow + x - colors;
                                        if (gp >= 0)
                                            upperLeft = result[gp];
                                    }
                                    gval = data[gy * bytesPerPixel + x + 1];
                                    b = PaethPredictor(left, above, upperLeft);
                                    b += gval;
                                    bval = (byte)(b & 0xff);
                                    result[gy * bytesPerRow + x] = bval;
                                    break;
                                // Unknown filter types copy the row bytes unchanged.
                                default:
                                    result[gy * bytesPerRow + x] = data[gy * bytesPerPixel + x + 1];
                                    break;
                            }
                        }
                    }
                }
            }
            // Returns data itself when no branch applied, and a new array otherwise.
            return result;
        }

        /// <summary>
        /// PNG Paeth choice, with a as left, b as above and c as upper-left. p, pa and pc are the
        /// distances from a+b-c to a, b and c. Ties go to a, then b. For a=10, b=20, c=15, the
        /// estimate is 15, the distances are 5, 5, 0, and c is returned.
        /// </summary>
        static int PaethPredictor(int a, int b, int c)
        {
            int p = Math.Abs(b - c);
            int pa = Math.Abs(a - c);
            int pc = Math.Abs(a + b - c * 2);
            if (p <= pa && p <= pc)
                return a;
            if (pa <= pc)
                return b;
            return c;
        }

        /// <summary>
        /// Undoes a predictor on general stream data such as cross-reference streams. Predictor 2
        /// is a running sum over the whole buffer. Predictor 12 is PNG Up on rows of n bytes, each
        /// preceded by a type byte that is not read. Other values return data unchanged.
        /// </summary>
        internal static byte[] DecodePredictor(byte[] data, int predictor, int n)
        {
            byte[] result = data;
            // Each output byte is the input byte plus the previous output byte, mod 256, so 1, 1,
            // 1 becomes 1, 2, 3. Empty input is returned as is.
            if (predictor == 2 && data.Length > 0)
            {
                result = new byte[data.Length];
                result[0] = data[0];
                for (int i = 1; i < result.Length; i++)
                {
                    result[i] = (byte)((data[i] + result[i - 1]) & 0xff);
                }
            }
            
            // Every row is decoded as Up, whatever its type byte says, and n must be positive.
            if (predictor == 12 && n > 0)
            {
                // bytesPerRow is actually the number of complete rows of n+1 bytes. A trailing
                // partial row is dropped.
                int bytesPerRow = data.Length / (n + 1);
                int len = bytesPerRow * n;

                result = new byte[len];
               
                // The first row's data (input bytes 1..n, after its type byte) is copied
                // unchanged, since there is no row above it.
                for (int i = 1; i <= n && bytesPerRow > 0; i++)
                {
                    result[i-1] = data[i];
                }

                // Each later byte adds the byte in the same column of the decoded row above. For
                // n=2 and input 2,5,7, 2,1,1, the output is 5,7,6,8.
                for (int row = 1; row < bytesPerRow; row++)
                {
                    for (int i = 0; i < n; i++)
                    {
                        result[row * n + i] = (byte)((data[row * (n + 1) + i + 1] + result[(row - 1) * n + i]) % 256);
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Compresses data into a MemoryStream through ZlibOutputStream and returns the stream's
        /// bytes. Null gives null.
        /// </summary>
        internal static byte[] EncodeFlate(byte[] data)
        {
            if (data == null)
            {
                return null;
            }

            MemoryStream memStream = new MemoryStream();
            IO.ZlibOutputStream encoder = new IO.ZlibOutputStream(memStream);

            encoder.Write(data, 0, data.Length);
            // The buffer is read only after Flush and Finish, so whatever those calls write is in
            // the returned array.
            encoder.Flush();
            encoder.Finish();

            memStream.Seek(0, SeekOrigin.Begin);
            byte[] array = memStream.ToArray();
            memStream.Close();

            return array;
        }

        /// <summary>
        /// Passes the bytes to the security manager's EncryptData with the object number and
        /// generation. With no manager, or no bytes, the input is returned as is.
        /// </summary>
        internal static byte[] EncryptStreamData(Security.PDFSecurityManager securityManager, int index, int offset, byte[] b)
        {
            if (securityManager == null || b == null)
            {
                return b;
            }

            return securityManager.EncryptData(b, index, offset);
        }

        /// <summary>
        /// Same routing as EncryptStreamData, for string values. A null manager returns the bytes
        /// unchanged.
        /// </summary>
        internal static byte[] EncryptStringData(Security.PDFSecurityManager securityManager, int index, int offset, byte[] cosString)
        {
            if (securityManager == null || cosString == null)
            {
                // This condition means that the object has no owner (for example if it is in the trailer)
                // It also applies when the document is not encrypted.
                return cosString;
            }

            return securityManager.EncryptData(cosString, index, offset);
        }

        /// <summary>
        /// Calls the security manager's DecryptData. A null manager or null input returns the input
        /// unchanged, so unencrypted data passes through.
        /// </summary>
        internal static byte[] DecryptData(Security.PDFSecurityManager securityManager, int arrayIndex, int arrayOffset, byte[] arrayElement)
        {
            if (securityManager == null || arrayElement == null)
            {
                // This condition means that the Object Stream has no owner (for example if it is in the trailer)
                // It also applies when the document is not encrypted.
                return arrayElement;
            }

            return securityManager.DecryptData(arrayElement, arrayIndex, arrayOffset);
        }

        /// <summary>
        /// Decrypts cosString returning clear text string.
        /// </summary>
        /// <param name="securityManager"></param>
        /// <param name="index">Object number.</param>
        /// <param name="offset">Object generation.</param>
        /// <param name="cosString">Encrypted string.</param>
        /// <returns>Decrypted string.</returns>
        internal static string EncryptStreamDataAsString(Security.PDFSecurityManager securityManager, int index, int offset, byte[] cosString)
        {
            // Goes through EncryptStreamData, which calls the manager's EncryptData, and hands the
            // resulting bytes, or null, to ToRawString.
            byte[] data = EncryptStreamData(securityManager, index, offset, cosString);

            return GARSALIX.Components.PDF4NET.CommonMethods.ToRawString(data);
        }

        internal static string EncryptStringDataAsString(Security.PDFSecurityManager securityManager, int index, int offset, byte[] cosString)
        {
            // Goes through EncryptStringData and converts the resulting bytes with ToRawString.
            byte[] data = EncryptStringData(securityManager, index, offset, cosString);

            return GARSALIX.Components.PDF4NET.CommonMethods.ToRawString(data);
        }

        internal static string DecryptDataAsString(Security.PDFSecurityManager securityManager, int index, int offset, byte[] cosString)
        {
            // Goes through DecryptData, then converts the bytes with ToRawString.
            byte[] data = DecryptData(securityManager, index, offset, cosString);

            return GARSALIX.Components.PDF4NET.CommonMethods.ToRawString(data);
        }

        /// <summary>
        /// Makes HTML text usable as XML in two passes. First, named entities from the table are
        /// replaced with their characters. Then every '&amp;' that does not start &amp;quot;,
        /// &amp;amp;, &amp;lt; or &amp;gt; is escaped as &amp;amp;. "A &amp; B &amp;copy; &amp;lt;"
        /// becomes "A &amp;amp; B © &amp;lt;".
        /// </summary>
        internal static string ConvertHtmlEntitiesToXml(string text)
        {
            // Pairs of entity and replacement character, read two entries at a time. &amp;, &lt;,
            // &gt; and &quot; are absent, so they survive the first pass for the second pass to
            // keep.
            string[] mappingTable = new string[]
            {
                "&nbsp;", "\x00A0",
                
                "&iexcl;", "¡", 
                "&cent;", "¢", 
                "&pound;", "£", 
                "&curren;", "¤", 
                "&yen;", "¥", 
                "&brvbar;", "¦", 
                "&sect;", "§", 
                "&uml;", "¨", 
                "&copy;", "©", 
                "&ordf;", "ª", 
                "&laquo;", "«", 
                "&not;", "¬", 
                "&shy;", "\x00AD", 
                "&reg;", "®", 
                "&macr;", "¯", 
                "&deg;", "°", 
                "&plusmn;", "±", 
                "&sup2;", "²", 
                "&sup3;", "³", 
                "&acute;", "´", 
                "&micro;", "µ", 
                "&para;", "¶", 
                "&middot;", "·", 
                "&cedil;", "¸", 
                "&sup1;", "¹", 
                "&ordm;", "º", 
                "&raquo;", "»", 
                "&frac14;", "¼", 
                "&frac12;", "½", 
                "&frac34;", "¾", 
                "&iquest;", "¿", 
                "&Agrave;", "À", 
                "&Aacute;", "Á", 
                "&Acirc;", "Â", 
                "&Atilde;", "Ã", 
                "&Auml;", "Ä", 
                "&Aring;", "Å", 
                "&AElig;", "Æ", 
                "&Ccedil;", "Ç", 
                "&Egrave;", "È", 
                "&Eacute;", "É", 
                "&Ecirc;", "Ê", 
                "&Euml;", "Ë", 
                "&Igrave;", "Ì", 
                "&Iacute;", "Í", 
                "&Icirc;", "Î", 
                "&Iuml;", "Ï", 
                "&ETH;", "Ð", 
                "&Ntilde;", "Ñ", 
                "&Ograve;", "Ò", 
                "&Oacute;", "Ó", 
                "&Ocirc;", "Ô", 
                "&Otilde;", "Õ", 
                "&Ouml;", "Ö", 
                "&times;", "×", 
                "&Oslash;", "Ø", 
                "&Ugrave;", "Ù", 
                "&Uacute;", "Ú", 
                "&Ucirc;", "Û", 
                "&Uuml;", "Ü", 
                "&Yacute;", "Ý", 
                "&THORN;", "Þ", 
                "&szlig;", "ß", 
                "&agrave;", "à", 
                "&aacute;", "á", 
                "&acirc;", "â", 
                "&atilde;", "ã", 
                "&auml;", "ä", 
                "&aring;", "å", 
                "&aelig;", "æ", 
                "&ccedil;", "ç", 
                "&egrave;", "è", 
                "&eacute;", "é", 
                "&ecirc;", "ê", 
                "&euml;", "ë", 
                "&igrave;", "ì", 
                "&iacute;", "í", 
                "&icirc;", "î", 
                "&iuml;", "ï", 
                "&eth;", "ð", 
                "&ntilde;", "ñ", 
                "&ograve;", "ò", 
                "&oacute;", "ó", 
                "&ocirc;", "ô", 
                "&otilde;", "õ", 
                "&ouml;", "ö", 
                "&divide;", "÷", 
                "&oslash;", "ø", 
                "&ugrave;", "ù", 
                "&uacute;", "ú", 
                "&ucirc;", "û", 
                "&uuml;", "ü", 
                "&yacute;", "ý", 
                "&thorn;", "þ", 
                "&yuml;", "ÿ"
            };

            StringBuilder sbAllText = new StringBuilder(text);
            // Replacements run in table order over the whole text, each replacing every
            // occurrence.
            for (int i = 0; i < mappingTable.Length / 2; i++)
            {
                sbAllText.Replace(mappingTable[2 * i], mappingTable[2 * i + 1]);
            }

            string strEnd = sbAllText.ToString();
            // Second pass: every character is copied, and after each '&' the suffix "amp;" is
            // added unless one of the four XML entities follows.
            StringBuilder sbFinal = new StringBuilder();
            bool blnSymbol;
            for (int i = 0; i < strEnd.Length; i++)
            {
                sbFinal.Append(strEnd[i]);
                if (strEnd[i] == '&')
                {
                    blnSymbol = false;
                    // Each check first makes sure enough characters remain, so an '&' near the end
                    // of the text is escaped instead of read past the end.
                    if (i + 5 < strEnd.Length)
                    {
                        if (strEnd[i + 1] == 'q'
                            && strEnd[i + 2] == 'u'
                            && strEnd[i + 3] == 'o'
                            && strEnd[i + 4] == 't'
                            && strEnd[i + 5] == ';')
                        {
                            blnSymbol = true;
                        }
                    }
                    if (i + 4 < strEnd.Length && blnSymbol == false)
                    {
                        if (strEnd[i + 1] == 'a'
                            && strEnd[i + 2] == 'm'
                            && strEnd[i + 3] == 'p'
                            && strEnd[i + 4] == ';')
                        {
                            blnSymbol = true;
                        }
                    }
                    if (i + 3 < strEnd.Length && blnSymbol == false)
                    {
                        if (strEnd[i + 1] == 'g'
                            && strEnd[i + 2] == 't'
                            && strEnd[i + 3] == ';'
                            || strEnd[i + 1] == 'l'
                            && strEnd[i + 2] == 't'
                            && strEnd[i + 3] == ';')
                        {
                            blnSymbol = true;
                        }
                    }
                    // Entities not in the table, including numeric ones such as "&#169;", are
                    // escaped too and become "&amp;#169;".
                    if (blnSymbol == false)
                    {
                        sbFinal.Append("amp;");
                    }
                }
            }

            return sbFinal.ToString();
        }

        /// <summary>
        /// Escapes a PDF name. Delimiters, whitespace, bytes above 0x7F and '#' become '#' plus two
        /// upper-case hex digits, so "a#b" becomes "a#23b". The tests and the hex use only the low
        /// byte of each char.
        /// </summary>
        internal static string EncodeName(string name)
        {
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < name.Length; i++)
            {
                if ((Cos.CosParser.IsDelimiter((byte)name[i])
                    || Cos.CosParser.IsWhiteSpace((byte)name[i])
                    || (byte)name[i] > 0x7F || name[i] == '#'))
                {
                    // InvariantCulture keeps the hex output the same under every current culture.
                    sb.AppendFormat(CultureInfo.InvariantCulture, "#{0:X2}", (byte)name[i]);
                }
                else
                {
                    sb.Append(name[i]);
                }
            }

            return sb.ToString();
        }

        /// <summary>
        /// Reverses EncodeName: each '#' and the two characters after it become one char, so
        /// "a#23b" becomes "a#b". Null gives an empty string. A '#' with fewer than two following
        /// characters makes Substring throw, and non-hex digits make int.Parse throw.
        /// </summary>
        internal static string DecodeName(string str)
        {
            if (str == null)
            {
                return "";
            }

            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < str.Length; i++)
            {
                if (str[i] == '#')
                {
                    string hex = str.Substring(i + 1, 2);
                    int val = int.Parse(hex, NumberStyles.HexNumber);
                    sb.Append((char)val);
                    // Together with the loop increment, this steps past both hex digits.
                    i += 2;
                }
                else
                {
                    sb.Append(str[i]);
                }
            }

            return sb.ToString();
        }

        /// <summary>
        /// Compares two arrays element by element with Equals on the boxed values. Two nulls are
        /// equal, and one null is not equal to an array.
        /// </summary>
        internal static bool ArraysEqual(Array a, Array b)
        {
            if (a == null && b == null)
            {
                return true;
            }

            if ((a == null && b != null) || (a != null && b == null))
            {
                return false;
            }

            // A length mismatch returns false without comparing elements.
            if (a.Length != b.Length)
            {
                return false;
            }

            for (int i = 0; i < a.Length; i++)
            {
                // Boxed Equals is type-sensitive, so int[] {1} and long[] {1} differ. A null
                // element in a throws NullReferenceException.
                if (!a.GetValue(i).Equals(b.GetValue(i)))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Guesses a script from code points. Hangul (U+1100-11FF, U+3130-318F, U+AC00-D7A3) gives
        /// Korean, and kana (U+3040-30FF) gives Japanese, each stopping the scan at the first
        /// match. CJK ideographs (U+3400-9FFF) give Chinese unless one of those appears later.
        /// Otherwise any character above 255 gives WesternUnicode.
        /// </summary>
        internal static Languages DetectLanguage(string text)
        {
            // Default encoding
            Languages encoding = Languages.WesternAnsi;

            for (int i = 0; i < text.Length; i++)
            {
                // Only moves away from the default. Once Chinese has been set, later characters
                // above 255 do not lower it back to WesternUnicode.
                if (text[i] > 255 && encoding == Languages.WesternAnsi)
                {
                    encoding = Languages.WesternUnicode;
                }

                if ((text[i] >= 0x1100 && text[i] <= 0x11FF)
                    || (text[i] >= 0x3130 && text[i] <= 0x318F)
                    || (text[i] >= 0xAC00 && text[i] <= 0xD7A3))
                {
                    encoding = Languages.Korean;
                    break;
                }
                else if (text[i] >= 0x3400 && text[i] <= 0x9FFF)
                {
                    // The scan continues after Chinese, so "漢字かな" first sets Chinese and then
                    // becomes Japanese at the kana.
                    encoding = Languages.Chinese;
                }

                // Kana overrides an earlier Chinese result. The Korean check above has already
                // ended the scan if Hangul came first.
                if (text[i] >= 0x3040 && text[i] <= 0x30FF)
                {
                    encoding = Languages.Japanese;
                    break;
                }
            }

            return encoding;
        }
    }
}
