/*
 * Encodes and draws an ECC-200 DataMatrix symbol. The data is turned into codewords by an encoder
 * chosen from the Encoding setting or from a scan of the data. A table entry is then picked by
 * data capacity, either the fixed requested one or the first one that fits. Render pads the
 * codewords, appends Reed-Solomon codewords (spread round-robin over several blocks for larger
 * sizes), and draws the finder and timing edges of each data region plus the modules from a
 * placement map. Width, height and rendering each redo encoding and size selection, so nothing is
 * cached. When the data does not fit, the size methods return zero and Render throws.
 */
using System;
using System.Text;

using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Code2D;
using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    /// <summary>
    /// Class that represents a DataMatrix barcode. It generates <c>ECC-200</c> DataMatrix barcodes.
    /// </summary>
    public class PDFDataMatrixBarcode : PDFBidimensionalBarcode
    {
        /// <summary>
        /// Passed to ReedSolomonEncoder with field size 256; the antilog table XORs it in each time
        /// doubling reaches 256.
        /// </summary>
        private const int polynomial = 301;

        private DataMatrixSymbolSize symbolSize;
        private DataMatrixEncoding encoding;

        // Square DataMatrix sizes
        static DataMatrixSize[] squSizes = new DataMatrixSize[] {
            new DataMatrixSize(10, 10, 1, 1, 3, 5, 1, 3),
            new DataMatrixSize(12, 12, 1, 1, 5, 7, 1, 5),
            new DataMatrixSize(14, 14, 1, 1, 8, 10, 1, 8),
            new DataMatrixSize(16, 16, 1, 1, 12, 12, 1, 12),
            new DataMatrixSize(18, 18, 1, 1, 18, 14, 1, 18),
            new DataMatrixSize(20, 20, 1, 1, 22, 18, 1, 22),
            new DataMatrixSize(22, 22, 1, 1, 30, 20, 1, 30),
            new DataMatrixSize(24, 24, 1, 1, 36, 24, 1, 32),
            new DataMatrixSize(26, 26, 1, 1, 44, 28, 1, 44),
            new DataMatrixSize(32, 32, 2, 2, 62, 36, 1, 62),
            new DataMatrixSize(36, 36, 2, 2, 86, 42, 1, 86),
            new DataMatrixSize(40, 40, 2, 2, 114, 48, 1, 114),
            new DataMatrixSize(44, 44, 2, 2, 144, 56, 1, 144),
            new DataMatrixSize(48, 48, 2, 2, 174, 68, 1, 174),
            new DataMatrixSize(52, 52, 2, 2, 204, 84, 2, 102),
            new DataMatrixSize(64, 64, 4, 4, 280, 112, 2, 140),
            new DataMatrixSize(72, 72, 4, 4, 368, 144, 4, 92),
            new DataMatrixSize(80, 80, 4, 4, 456, 192, 4, 114),
            new DataMatrixSize(88, 88, 4, 4, 576, 224, 4, 144),
            new DataMatrixSize(96, 96, 4, 4, 696, 272, 4, 174),
            new DataMatrixSize(104, 104, 4, 4, 816, 336, 6, 136),
            new DataMatrixSize(120, 120, 6, 6, 1050, 408, 6, 175),
            new DataMatrixSize(132, 132, 6, 6, 1304, 496, 8, 163),
            new DataMatrixSize(144, 144, 6, 6, 1558, 620, 10, 156),

            // Rectangular DataMatrix sizes
            new DataMatrixSize(8, 18, 1, 1, 5, 7, 1, 5),
            new DataMatrixSize(8, 32, 2, 1, 10, 11, 1, 10),
            new DataMatrixSize(12, 26, 1, 1, 16, 14, 1, 16),
            new DataMatrixSize(12, 36, 2, 1, 22, 18, 1, 22),
            new DataMatrixSize(16, 36, 2, 1, 32, 24, 1, 32),
            new DataMatrixSize(16, 48, 2, 1, 49, 28, 1, 49)
        };

        /// <summary>
        /// Initializes a new instance of the <see cref="PDFDataMatrixBarcode"/> class.
        /// </summary>
        public PDFDataMatrixBarcode()
            : base()
        {
            symbolSize = DataMatrixSymbolSize.Auto;
            encoding = DataMatrixEncoding.ASCII;
            // Quiet zones are counted in modules; GetActualWidth and GetActualHeight multiply them
            // by xDimension.
            leftQuietZone = rightQuietZone = topQuietZone = bottomQuietZone = 1.0;
        }

        /// <summary>
        /// Gets or sets the symbol size.
        /// </summary>
        /// <value>The symbol size.</value>
        public DataMatrixSymbolSize SymbolSize
        {
            get { return symbolSize; }
            set { symbolSize = value; }
        }

        /// <summary>
        /// Gets or sets the encoding.
        /// </summary>
        /// <value>The encoding.</value>
        public DataMatrixEncoding Encoding
        {
            get { return encoding; }
            set { encoding = value; }
        }

        /// <summary>
        /// Gets the actual width of the barcode.
        /// </summary>
        /// <returns>The width of the barcode, or zero if the data does not fit in a symbol.</returns>
        protected override double GetActualWidth()
        {
            double actualWidth = 0.0;

            byte[] data = GetBytesData();
            DataMatrixSize size = GetProperSize(data);

            if (size != null)
            {
                // For example, 10 symbol columns with xDimension 2 and quiet zones of 1 give 10*2
                // + 2*2 = 24.
                actualWidth = (size.SymbolColumns * xDimension) + (leftQuietZone + rightQuietZone) * xDimension;
            }
            return actualWidth;
        }

        /// <summary>
        /// Gets the actual height.
        /// </summary>
        /// <returns>The height of the barcode, or zero if the data does not fit in a symbol.</returns>
        protected override double GetActualHeight()
        {
            double actualHeight = 0.0;

            byte[] data = GetBytesData();
            DataMatrixSize size = GetProperSize(data);

            if (size != null)
            {
                actualHeight = (size.SymbolRows * xDimension) + (topQuietZone + bottomQuietZone) * xDimension;
            }
            return actualHeight;
        }

        /// <summary>
        /// 253-state codeword randomising function.
        /// </summary>
        /// <remarks>
        /// This function creates a different value from the symbol padding codeword value where the padding codeword value is dependent on its position within the Data
        /// Codeword string.
        /// </remarks>
        /// <param name="padCodeword">A padding codeword value, that is, 129.</param>
        /// <param name="position">The position of the codeword.</param>
        /// <returns>A randomized padding codeword, different than the 129 value.</returns>
        public byte Randomize253State(int padCodeword, int position)
        {
            // The pseudo-random term lies in 1..253 and the result in 1..254. For example, pad 129
            // at position 10 gives (149*11 % 253)+1 = 122, and 129+122 = 251 stays; at position 4
            // it gives 240, and 369-254 = 115.
            int pseudoRandom = ((149 * (position + 1)) % 253) + 1;
            int tempWord = padCodeword + pseudoRandom;

            if (tempWord <= 254)
            {
                return (byte)tempWord;
            }
            else
            {
                return (byte)(tempWord - 254);
            }
        }

        /// <summary>
        /// Chooses the encoding.
        /// </summary>
        /// <returns><c>ASCII</c>, <c>Numeric</c> or <c>Base256</c> encoding.</returns>
        private DataMatrixEncoding chooseEncoding()
        {
            DataMatrixEncoding encoding = DataMatrixEncoding.ASCII;

            // Any setting other than Auto is used without checking the data against it.
            if (this.encoding != DataMatrixEncoding.Auto)
            {
                encoding = this.encoding;
            }
            else
            {
                bool isNumeric = true;
                bool isBase256 = false;
                int nonASCII = 0;

                byte[] data = GetData();
                for (int i = 0; i < data.Length; i++)
                {
                    if (data[i] < (byte)'0' || data[i] > (byte)'9')
                    {
                        isNumeric = false;
                    }
                    else if (data[i] > 127)
                    {
                        nonASCII++;
                        if (nonASCII > 3)
                        {
                            isBase256 = true;
                            break;
                        }
                    }
                }
                // An empty data array leaves isNumeric true, so it selects Numeric.
                if (isNumeric)
                {
                    encoding = DataMatrixEncoding.Numeric;
                }
                else if (isBase256)
                {
                    encoding = DataMatrixEncoding.Base256;
                }
                else
                {
                    encoding = DataMatrixEncoding.ASCII;
                }
            }
            return encoding;
        }

        /// <summary>
        /// Initializes the encoder.
        /// </summary>
        /// <param name="encoding">Encoding type.</param>
        /// <returns>A DataMatrix encoder object</returns>
        private DataMatrixEncoderBase GetEncoder(DataMatrixEncoding encoding)
        {
            DataMatrixEncoderBase encoder = null;
            switch (encoding)
            {
                case DataMatrixEncoding.Numeric: encoder = new DataMatrixNumeric(); break;
                case DataMatrixEncoding.Base256: encoder = new DataMatrixBase256(); break;
                // ASCII and every other enum value fall through to the ASCII encoder.
                default: encoder = new DataMatrixASCII(); break;
            }
            return encoder;
        }

        /// <summary>
        /// Gets the bytes representing the encoded data.
        /// </summary>
        /// <returns>The bytes of the encoded data</returns>
        private byte[] GetBytesData()
        {
            // GetActualWidth, GetActualHeight and Render each call this separately, so the data is
            // re-scanned and re-encoded every time.
            DataMatrixEncoding encoding = this.chooseEncoding();

            // Encode data codewords
            var encoder = this.GetEncoder(encoding);
            var dataWords = encoder.EncodeData(GetData());

            return dataWords;
        }

        /// <summary>
        /// Gets the proper size for the specified data.
        /// </summary>
        /// <param name="data">The data.</param>
        /// <returns>The encoding <c>size</c></returns>
        private DataMatrixSize GetProperSize(byte[] data)
        {
            DataMatrixSize size = null;

            if (this.symbolSize != DataMatrixSymbolSize.Auto)
            {
                size = squSizes[(int)this.symbolSize];
                // A fixed size that is too small yields null rather than a larger size, so the
                // dimensions become zero and Render throws.
                if (data.Length > size.DataCodewords)
                    size = null;
            }
            else
            {
                // Entries are tried in table order. Every rectangular entry holds fewer data
                // codewords than an earlier square entry, so any data that fits a rectangle also
                // fits an earlier square. Auto therefore returns only square sizes, and the fixed
                // setting is the only way to get a rectangle.
                for (int i = 0; i < squSizes.Length; i++)
                {
                    if (data.Length <= squSizes[i].DataCodewords)
                    {
                        size = squSizes[i];
                        break;
                    }
                }
            }

            return size;
        }

        byte[] FinalDataCodewords(byte[] numCodewords, DataMatrixSize size)
        {
            byte[] eccCodewords = null;
            // Padding comes first because the Reed-Solomon remainder has to cover the pad
            // codewords as well.
            byte[] finalCodewords = PadData(numCodewords, size);

            if (size.InterleavedBlocks == 1)
            {
                byte[] ecc = ReedSolomonEncoder.Encode(finalCodewords, size.ErrorCorrectionCodewords, 256, polynomial);
                // The encoder returns numEcc+1 entries with a trailing zero, so Length-1 drops
                // that entry.
                eccCodewords = new byte[finalCodewords.Length + ecc.Length - 1];
                Array.Copy(finalCodewords, 0, eccCodewords, 0, finalCodewords.Length);
                Array.Copy(ecc, 0, eccCodewords, finalCodewords.Length, ecc.Length - 1);
            }
            else
            {
                // For the 144x144 size the last two interleaved blocks are encoded over one
                // codeword less than the others, as the loop below shows.
                bool isMaxiMatrix = size.SymbolRows == 144 && size.SymbolColumns == 144;
                byte[][] dataBlocks = new byte[size.InterleavedBlocks][];
                byte[][] ecCodewords = new byte[size.InterleavedBlocks][];

                int typeDataSize = size.InterleavedDataBlock;
                // Integer division; each block gets an equal share of the error-correction
                // codewords.
                int eccSize = size.ErrorCorrectionCodewords / size.InterleavedBlocks;

                for (int i = 0; i < size.InterleavedBlocks; i++)
                {
                    dataBlocks[i] = new byte[typeDataSize];
                }
                for (int j = 0; j < typeDataSize; j++)
                {
                    for (int b = 0; b < size.InterleavedBlocks; b++)
                    {
                        // Codeword k goes to block k % blocks at slot k / blocks; with 2 blocks,
                        // codewords 0,2,4 fill block 0 and 1,3,5 fill block 1.
                        int dataIndex = (j * size.InterleavedBlocks) + b;
                        // Slots past the end of the data stay zero when blocks times block size
                        // exceeds the padded length.
                        if (dataIndex < finalCodewords.Length)
                        {
                            dataBlocks[b][j] = finalCodewords[dataIndex];
                        }
                    }
                }
                for (int b = 0; b < size.InterleavedBlocks; b++)
                {
                    // For Maxi Matrix
                    int dataBlockSize = dataBlocks[b].Length;
                    if (isMaxiMatrix && b >= size.InterleavedBlocks - 2)
                    {
                        dataBlockSize--;
                    }
                    // Only the first dataBlockSize entries of the block are fed to the encoder,
                    // which is how the shortened 144x144 blocks leave out their final slot.
                    ecCodewords[b] = ReedSolomonEncoder.Encode(dataBlocks[b], dataBlockSize, eccSize, 256, polynomial);
                }

                byte[] tempEccCodewords = new byte[size.ErrorCorrectionCodewords];
                for (int e = 0; e < eccSize; e++)
                {
                    for (int b = 0; b < size.InterleavedBlocks; b++)
                    {
                        // ECC bytes are interleaved the same way: byte e of block b lands at
                        // e*blocks+b. Only eccSize entries are read, so each encoder's trailing
                        // zero is skipped.
                        tempEccCodewords[(e * size.InterleavedBlocks) + b] = ecCodewords[b][e];
                    }
                }
                // The result is the padded data followed by all interleaved ECC codewords.
                eccCodewords = new byte[finalCodewords.Length + tempEccCodewords.Length];
                Array.Copy(finalCodewords, 0, eccCodewords, 0, finalCodewords.Length);
                Array.Copy(tempEccCodewords, 0, eccCodewords, finalCodewords.Length, tempEccCodewords.Length);
            }
            return eccCodewords;
        }
        byte[] PadData(byte[] eccCodewords, DataMatrixSize size)
        {
            byte[] finalCodewords = eccCodewords;
            // When the data already fills the capacity, the same array is returned without
            // copying.
            if (eccCodewords.Length < size.DataCodewords)
            {
                finalCodewords = new byte[size.DataCodewords];
                Array.Copy(eccCodewords, 0, finalCodewords, 0, eccCodewords.Length);
                for (int j = eccCodewords.Length; j < finalCodewords.Length; j++)
                {
                    // The first pad is a plain 129, and later pads are randomized by their 0-based
                    // index. For example, 3 codewords in a capacity-5 symbol give index 3 = 129
                    // and index 4 = Randomize253State(129, 4) = 115.
                    if (j == eccCodewords.Length)
                    {
                        finalCodewords[j] = 129;
                    }
                    else
                    {
                        finalCodewords[j] = Randomize253State(129, j);
                    }
                }
            }
            return finalCodewords;
        }

        /// <summary>
        /// Renders this instance.
        /// </summary>
        protected internal override void Render()
        {
            // Encode data codewords
            byte[] data = GetBytesData();
            // Get proper size suite
            DataMatrixSize size = GetProperSize(data);

            if (size == null)
            {
                // A null size means that neither the fixed size nor any table entry holds the
                // encoded data.
                throw new BarcodeEncodingException("The data can not be encoded as a DataMatrix barcode.");
            }

            byte[] finalCodewords = this.FinalDataCodewords(data, size);

            DataMatrixMapping mapping = new DataMatrixMapping();
            // A flat row-major array of MappingMatrixRows by MappingMatrixColumns. As decoded
            // below, 0 is left blank, 1 is always dark, and other values hold codeword number
            // times 10 plus bit number.
            int[] map = mapping.GetMap(size.MappingMatrixRows, size.MappingMatrixColumns);
            mapping = null;

            double x = this.xDimension;
            double y = this.xDimension;

            double startX = left;
            double startY = top;

            // The background covers the full Width and Height, quiet zones included.
            if (backColor != null)
            {
                graphics.FillRect(startX, startY, Width, Height, backColor);
            }

            // Moves in one module from the top-left corner before drawing the region edges.
            startX += x;
            startY += y;

            // Each region spans its data modules plus two extra modules: one solid edge and one
            // alternating edge.
            double regionWidth = (size.DataRegionColumns + 2) * x;
            double regionHeight = (size.DataRegionRows + 2) * y;
            for (int v = 0; v < size.VerticalDataRegions; v++)
            {
                for (int h = 0; h < size.HorizontalDataRegions; h++)
                {
                    // Solid left column over the full region height, then a solid bottom row over
                    // the full region width.
                    graphics.FillRect(startX + (h * regionWidth), startY + (v * regionHeight), x, regionHeight, barColor);
                    graphics.FillRect(startX + (h * regionWidth), startY + (v * regionHeight) + regionHeight - y, regionWidth, y, barColor);
                    for (int col = 0; col < size.DataRegionColumns; col++)
                    {
                        // The top edge alternates; odd col values are dark, col+1 modules from the
                        // region's left edge.
                        if (col % 2 == 1)
                        {
                            graphics.FillRect(startX + (h * regionWidth) + x + (col * x), startY + (v * regionHeight), x, y, barColor);
                        }
                    }
                    for (int row = 0; row < size.DataRegionRows; row++)
                    {
                        // The right edge is dark at odd rows, counted from the top of the region.
                        if (row % 2 == 1)
                        {
                            graphics.FillRect(startX + (h * regionWidth) + regionWidth - x, startY + (v * regionHeight) + (row * y), x, y, barColor);
                        }
                    }
                }
            }

            // Data modules start two modules in, past the quiet zone and the first region's left
            // or top edge.
            startX = left + 2 * x;
            startY = top + 2 * y;

            for (int row = 0; row < size.MappingMatrixRows; row++)
            {
                for (int col = 0; col < size.MappingMatrixColumns; col++)
                {
                    int val = map[(row * size.MappingMatrixColumns) + col];
                    if (val != 0)
                    {
                        double sx = startX + (col * x);
                        double sy = startY + (row * y);

                        // Mapping coordinates have no region borders, so two modules are added for
                        // each region boundary crossed; with 14 region columns, col 20 shifts
                        // right by 2 modules.
                        sx += (col / size.DataRegionColumns) * 2 * x;
                        sy += (row / size.DataRegionRows) * 2 * y;

                        if (val == 1)
                        {
                            graphics.FillRect(sx, sy, x, y, barColor);
                        }
                        else
                        {
                            // For example, val 23 selects finalCodewords[1], bit 3; shifting by
                            // 8-bit puts that bit lowest, so bit 1 is the most significant bit and
                            // bit 8 the least.
                            int num = (val / 10) - 1;
                            int bit = val % 10;
                            byte numByte = finalCodewords[num];
                            numByte = (byte)(numByte >> (8 - bit));
                            if (((numByte) & 1) == 1)
                            {
                                graphics.FillRect(sx, sy, x, y, barColor);
                            }
                        }

                    }
                }
            }
        }
    }
}
