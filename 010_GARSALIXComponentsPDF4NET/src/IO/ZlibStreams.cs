using System;
using System.IO;
using System.IO.Compression;

namespace GARSALIX.Components.PDF4NET.IO
{
	/// <summary>
	/// Writes zlib data (RFC 1950: a two-byte header, raw deflate from System.IO.Compression and
	/// the Adler-32 of the input), the format of the /FlateDecode filter.
	/// </summary>
	internal class ZlibOutputStream : Stream
	{
		private Stream output;
		private DeflateStream deflate;
		private uint a = 1, b = 0;

		internal ZlibOutputStream(Stream output)
		{
			this.output = output;
			output.WriteByte(0x78);
			output.WriteByte(0x9C);
			deflate = new DeflateStream(output, CompressionMode.Compress, true);
		}

		public override void Write(byte[] buffer, int offset, int count)
		{
			for (int i = offset; i < offset + count; i++)
			{
				a = (a + buffer[i]) % 65521;
				b = (b + a) % 65521;
			}
			deflate.Write(buffer, offset, count);
		}

		/// <summary>
		/// Ends the deflate data and writes the checksum.
		/// </summary>
		internal void Finish()
		{
			deflate.Close();
			uint adler = (b << 16) | a;
			output.WriteByte((byte)(adler >> 24));
			output.WriteByte((byte)(adler >> 16));
			output.WriteByte((byte)(adler >> 8));
			output.WriteByte((byte)adler);
		}

		public override void Flush() { deflate.Flush(); }
		public override bool CanRead { get { return false; } }
		public override bool CanSeek { get { return false; } }
		public override bool CanWrite { get { return true; } }
		public override long Length { get { throw new NotSupportedException(); } }
		public override long Position { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
		public override int Read(byte[] buffer, int offset, int count) { throw new NotSupportedException(); }
		public override long Seek(long offset, SeekOrigin origin) { throw new NotSupportedException(); }
		public override void SetLength(long value) { throw new NotSupportedException(); }
	}

	/// <summary>
	/// Reads zlib data: skips the two-byte header and inflates the rest.
	/// </summary>
	internal class ZlibInputStream : Stream
	{
		private DeflateStream inflate;

		internal ZlibInputStream(Stream input)
		{
			int cmf = input.ReadByte();
			int flg = input.ReadByte();
			if (cmf < 0 || flg < 0 || (cmf & 0x0F) != 8 || ((cmf << 8) + flg) % 31 != 0)
				throw new InvalidDataException("Not a zlib stream.");
			if ((flg & 0x20) != 0)
				input.Seek(4, SeekOrigin.Current);
			inflate = new DeflateStream(input, CompressionMode.Decompress);
		}

		public override int Read(byte[] buffer, int offset, int count) { return inflate.Read(buffer, offset, count); }
		public override void Close() { inflate.Close(); base.Close(); }
		public override void Flush() { }
		public override bool CanRead { get { return true; } }
		public override bool CanSeek { get { return false; } }
		public override bool CanWrite { get { return false; } }
		public override long Length { get { throw new NotSupportedException(); } }
		public override long Position { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
		public override void Write(byte[] buffer, int offset, int count) { throw new NotSupportedException(); }
		public override long Seek(long offset, SeekOrigin origin) { throw new NotSupportedException(); }
		public override void SetLength(long value) { throw new NotSupportedException(); }
	}

	/// <summary>
	/// Decoder of the /LZWDecode filter (codes of 9 to 12 bits, 256 clears, 257 ends, early
	/// change on).
	/// </summary>
	internal class LzwDecoder
	{
		internal byte[] Decode(byte[] data)
		{
			MemoryStream result = new MemoryStream();
			System.Collections.Generic.List<byte[]> table = new System.Collections.Generic.List<byte[]>();
			int codeLength = 9, bitBuffer = 0, bitCount = 0;
			byte[] previous = null;
			Action reset = () => { table.Clear(); for (int i = 0; i < 256; i++) table.Add(new byte[] { (byte)i }); table.Add(null); table.Add(null); codeLength = 9; previous = null; };
			reset();
			foreach (byte value in data)
			{
				bitBuffer = (bitBuffer << 8) | value;
				bitCount += 8;
				while (bitCount >= codeLength)
				{
					int code = (bitBuffer >> (bitCount - codeLength)) & ((1 << codeLength) - 1);
					bitCount -= codeLength;
					if (code == 256) { reset(); continue; }
					if (code == 257) return result.ToArray();
					byte[] entry;
					if (code < table.Count && table[code] != null)
						entry = table[code];
					else if (previous != null)
					{
						entry = new byte[previous.Length + 1];
						Array.Copy(previous, entry, previous.Length);
						entry[previous.Length] = previous[0];
					}
					else
						return result.ToArray();
					result.Write(entry, 0, entry.Length);
					if (previous != null)
					{
						byte[] added = new byte[previous.Length + 1];
						Array.Copy(previous, added, previous.Length);
						added[previous.Length] = entry[0];
						table.Add(added);
					}
					previous = entry;
					if (table.Count + 1 >= (1 << codeLength) && codeLength < 12)
						codeLength++;
				}
			}
			return result.ToArray();
		}
	}
}

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// Script of a text, as found by PDFHelper.DetectLanguage.
	/// </summary>
	internal enum Languages
	{
		WesternAnsi,
		WesternUnicode,
		Korean,
		Chinese,
		Japanese
	}
}

namespace GARSALIX.Components.PDF4NET.IO
{
	/// <summary>
	/// Input of the inflater window (InputWindow.CopyStored): bytes waiting to be copied.
	/// </summary>
	internal class InflaterInput
	{
		private byte[] buffer = new byte[0];
		private int start;

		internal void SetInput(byte[] data, int offset, int length)
		{
			buffer = new byte[length];
			Array.Copy(data, offset, buffer, 0, length);
			start = 0;
		}

		internal int AvailableBytes
		{
			get { return buffer.Length - start; }
		}

		/// <summary>
		/// Copies up to length bytes into output and returns how many were copied.
		/// </summary>
		internal int CopyBytes(byte[] output, int offset, int length)
		{
			int count = Math.Min(length, AvailableBytes);
			Array.Copy(buffer, start, output, offset, count);
			start += count;
			return count;
		}
	}
}
