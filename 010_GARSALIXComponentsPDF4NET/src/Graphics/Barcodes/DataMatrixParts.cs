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
	/// ASCII encodation: a digit pair is 130 + its value, a byte below 128 is itself plus one,
	/// and a higher byte is the upper shift 235 followed by the byte less 127.
	/// </summary>
	internal class DataMatrixASCII : DataMatrixEncoderBase
	{
		internal override byte[] EncodeData(byte[] data)
		{
			MemoryStream result = new MemoryStream();
			for (int i = 0; i < data.Length; i++)
			{
				if (i + 1 < data.Length && IsDigit(data[i]) && IsDigit(data[i + 1]))
				{
					result.WriteByte((byte)(130 + (data[i] - '0') * 10 + (data[i + 1] - '0')));
					i++;
				}
				else if (data[i] < 128)
					result.WriteByte((byte)(data[i] + 1));
				else
				{
					result.WriteByte(235);
					result.WriteByte((byte)(data[i] - 127));
				}
			}
			return result.ToArray();
		}

		private static bool IsDigit(byte b)
		{
			return b >= '0' && b <= '9';
		}
	}

	/// <summary>
	/// Numeric data: digit pairs, as in ASCII encodation.
	/// </summary>
	internal class DataMatrixNumeric : DataMatrixASCII
	{
	}

	/// <summary>
	/// Base 256 encodation: the latch 231, the length, then the bytes, each randomised by its
	/// position (the 255-state algorithm).
	/// </summary>
	internal class DataMatrixBase256 : DataMatrixEncoderBase
	{
		internal override byte[] EncodeData(byte[] data)
		{
			byte[] values = new byte[data.Length + (data.Length > 249 ? 2 : 1)];
			int n = 0;
			if (data.Length > 249)
			{
				values[n++] = (byte)(data.Length / 250 + 249);
				values[n++] = (byte)(data.Length % 250);
			}
			else
				values[n++] = (byte)data.Length;
			Array.Copy(data, 0, values, n, data.Length);
			byte[] result = new byte[values.Length + 1];
			result[0] = 231;
			for (int i = 0; i < values.Length; i++)
			{
				int position = i + 2;
				int random = ((149 * position) % 255) + 1;
				int v = values[i] + random;
				result[i + 1] = (byte)(v <= 255 ? v : v - 256);
			}
			return result;
		}
	}

	/// <summary>
	/// Places the codewords in the mapping matrix (ECC200 module placement). Declared for the
	/// build; the placement belongs to the barcode issue (issue 11).
	/// </summary>
	internal class DataMatrixMapping
	{
		internal int[] GetMap(int rows, int columns)
		{
			throw new NotSupportedException("DataMatrix module placement is not available yet (issue 11).");
		}
	}
}
