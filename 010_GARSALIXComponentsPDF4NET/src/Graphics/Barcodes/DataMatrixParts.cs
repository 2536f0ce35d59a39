using System;
using System.IO;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Attributes of one ECC200 symbol size.
	/// </summary>
	internal class DataMatrixSize
	{
		internal DataMatrixSize(int symbolRows, int symbolColumns, int horizontalDataRegions, int verticalDataRegions,
			int dataCodewords, int errorCorrectionCodewords, int interleavedBlocks, int interleavedDataBlock)
		{
			SymbolRows = symbolRows;
			SymbolColumns = symbolColumns;
			HorizontalDataRegions = horizontalDataRegions;
			VerticalDataRegions = verticalDataRegions;
			DataCodewords = dataCodewords;
			ErrorCorrectionCodewords = errorCorrectionCodewords;
			InterleavedBlocks = interleavedBlocks;
			InterleavedDataBlock = interleavedDataBlock;
		}

		internal int SymbolRows { get; private set; }
		internal int SymbolColumns { get; private set; }
		internal int HorizontalDataRegions { get; private set; }
		internal int VerticalDataRegions { get; private set; }
		internal int DataCodewords { get; private set; }
		internal int ErrorCorrectionCodewords { get; private set; }
		internal int InterleavedBlocks { get; private set; }
		internal int InterleavedDataBlock { get; private set; }
		/// <summary>Rows of one data region (without its finder and clock lines).</summary>
		internal int DataRegionRows { get { return SymbolRows / VerticalDataRegions - 2; } }
		/// <summary>Columns of one data region.</summary>
		internal int DataRegionColumns { get { return SymbolColumns / HorizontalDataRegions - 2; } }
		internal int MappingMatrixRows { get { return DataRegionRows * VerticalDataRegions; } }
		internal int MappingMatrixColumns { get { return DataRegionColumns * HorizontalDataRegions; } }
	}

	/// <summary>
	/// Turns data bytes into ECC200 data codewords.
	/// </summary>
	internal abstract class DataMatrixEncoderBase
	{
		internal abstract byte[] EncodeData(byte[] data);
	}

	/// <summary>
	/// ASCII encodation, one codeword a byte (CMapEncoding does the work).
	/// </summary>
	internal class DataMatrixASCII : DataMatrixEncoderBase
	{
		internal override byte[] EncodeData(byte[] data)
		{
			return new GARSALIX.Components.PDF4NET.Graphics.Fonts.CMapEncoding().Convert(data);
		}
	}

	/// <summary>
	/// Numeric data: each pair of digits is one codeword, 130 plus its value; a last odd digit is
	/// an ASCII codeword.
	/// </summary>
	internal class DataMatrixNumeric : DataMatrixEncoderBase
	{
		internal override byte[] EncodeData(byte[] data)
		{
			MemoryStream result = new MemoryStream();
			for (int i = 0; i < data.Length; i += 2)
			{
				if (i + 1 < data.Length)
					result.WriteByte((byte)(130 + (data[i] - '0') * 10 + (data[i + 1] - '0')));
				else
					result.WriteByte((byte)(data[i] + 1));
			}
			return result.ToArray();
		}
	}

	/// <summary>
	/// Base 256 encodation: the latch, the length and the bytes, randomised by their position
	/// (Type1PFBEncoding does the work).
	/// </summary>
	internal class DataMatrixBase256 : DataMatrixEncoderBase
	{
		internal override byte[] EncodeData(byte[] data)
		{
			return new GARSALIX.Components.PDF4NET.Graphics.Fonts.Type1PFBEncoding().Convert(data);
		}
	}

	/// <summary>
	/// Places the codewords in the mapping matrix (ECC200 module placement): the codewords
	/// follow a diagonal zigzag of 8-module "utah" shapes, with four special corner shapes. A
	/// cell holds 0 (light), 1 (dark) or (codeword number from 1) * 10 + bit (1 the most
	/// significant).
	/// </summary>
	internal class DataMatrixMapping
	{
		private int rows;
		private int columns;
		private int[] map;

		internal int[] GetMap(int rows, int columns)
		{
			this.rows = rows;
			this.columns = columns;
			map = new int[rows * columns];
			int chr = 1, row = 4, col = 0;
			do
			{
				if (row == rows && col == 0) Corner(chr++, 1);
				if (row == rows - 2 && col == 0 && columns % 4 != 0) Corner(chr++, 2);
				if (row == rows - 2 && col == 0 && columns % 8 == 4) Corner(chr++, 3);
				if (row == rows + 4 && col == 2 && columns % 8 == 0) Corner(chr++, 4);
				// Up and to the right.
				do
				{
					if (row < rows && col >= 0 && map[row * columns + col] == 0) Utah(row, col, chr++);
					row -= 2;
					col += 2;
				} while (row >= 0 && col < columns);
				row += 1;
				col += 3;
				// Down and to the left.
				do
				{
					if (row >= 0 && col < columns && map[row * columns + col] == 0) Utah(row, col, chr++);
					row += 2;
					col -= 2;
				} while (row < rows && col >= 0);
				row += 3;
				col += 1;
			} while (row < rows || col < columns);
			// An unfilled lower right corner gets the fixed dark/light pattern.
			if (map[rows * columns - 1] == 0)
				map[rows * columns - 1] = map[(rows - 2) * columns + columns - 2] = 1;
			return map;
		}

		private void Module(int row, int col, int chr, int bit)
		{
			if (row < 0)
			{
				row += rows;
				col += 4 - ((rows + 4) % 8);
			}
			if (col < 0)
			{
				col += columns;
				row += 4 - ((columns + 4) % 8);
			}
			map[row * columns + col] = 10 * chr + bit;
		}

		private void Utah(int row, int col, int chr)
		{
			Module(row - 2, col - 2, chr, 1);
			Module(row - 2, col - 1, chr, 2);
			Module(row - 1, col - 2, chr, 3);
			Module(row - 1, col - 1, chr, 4);
			Module(row - 1, col, chr, 5);
			Module(row, col - 2, chr, 6);
			Module(row, col - 1, chr, 7);
			Module(row, col, chr, 8);
		}

		private void Corner(int chr, int shape)
		{
			int r = rows, c = columns;
			// Row and column of bits 1 to 8 of each corner shape.
			int[][] cells;
			if (shape == 1)
				cells = new int[][] { new[] { r - 1, 0 }, new[] { r - 1, 1 }, new[] { r - 1, 2 }, new[] { 0, c - 2 }, new[] { 0, c - 1 }, new[] { 1, c - 1 }, new[] { 2, c - 1 }, new[] { 3, c - 1 } };
			else if (shape == 2)
				cells = new int[][] { new[] { r - 3, 0 }, new[] { r - 2, 0 }, new[] { r - 1, 0 }, new[] { 0, c - 4 }, new[] { 0, c - 3 }, new[] { 0, c - 2 }, new[] { 0, c - 1 }, new[] { 1, c - 1 } };
			else if (shape == 3)
				cells = new int[][] { new[] { r - 3, 0 }, new[] { r - 2, 0 }, new[] { r - 1, 0 }, new[] { 0, c - 2 }, new[] { 0, c - 1 }, new[] { 1, c - 1 }, new[] { 2, c - 1 }, new[] { 3, c - 1 } };
			else
				cells = new int[][] { new[] { r - 1, 0 }, new[] { r - 1, c - 1 }, new[] { 0, c - 3 }, new[] { 0, c - 2 }, new[] { 0, c - 1 }, new[] { 1, c - 3 }, new[] { 1, c - 2 }, new[] { 1, c - 1 } };
			for (int bit = 0; bit < 8; bit++)
				Module(cells[bit][0], cells[bit][1], chr, bit + 1);
		}
	}
}
