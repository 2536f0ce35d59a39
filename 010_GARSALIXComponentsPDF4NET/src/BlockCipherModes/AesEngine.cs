using System;
using System.Security.Cryptography;
using BlockCipherPaddings;

namespace BlockCipherModes
{
	/// <summary>
	/// The AES block cipher (one 16-byte block at a time), served by the framework's Aes in ECB
	/// mode without padding.
	/// </summary>
	internal class AesEngine
	{
		private ICryptoTransform transform;

		public int GetBlockSize()
		{
			return 16;
		}

		public void Init(bool forEncryption, byte[] key)
		{
			Aes aes = Aes.Create();
			aes.Mode = CipherMode.ECB;
			aes.Padding = PaddingMode.None;
			aes.Key = key;
			transform = forEncryption ? aes.CreateEncryptor() : aes.CreateDecryptor();
		}

		public int ProcessBlock(byte[] input, int inOff, byte[] output, int outOff)
		{
			return transform.TransformBlock(input, inOff, 16, output, outOff);
		}

		public void Reset()
		{
		}
	}
}

namespace GARSALIX.Components.PDF4NET.Common.Algorithm
{
	/// <summary>
	/// AES in CBC mode over whole buffers, with PKCS#7 padding. Bytes are gathered into blocks,
	/// and a full block is kept back until more bytes come or DoFinal is called: when encrypting
	/// it is written there before the padding block, when decrypting it is the block the padding
	/// is taken from. So a block pushed on its own (AESEncryption's IV) comes out with the
	/// first bytes that follow it.
	/// </summary>
	internal class AesCbcCipher
	{
		private BlockCipherModes.CbcBlockCipher cipher = new BlockCipherModes.CbcBlockCipher();
		private Pkcs7Padding padding = new Pkcs7Padding();
		private byte[] buffer = new byte[16];
		private int count;
		private bool encrypting;

		public void Init(bool forEncryption, byte[] iv, byte[] key)
		{
			encrypting = forEncryption;
			count = 0;
			cipher.Init(forEncryption, iv, key);
		}

		public int GetUpdateOutputSize(int length)
		{
			int total = count + length;
			int leftOver = total % 16;
			return leftOver == 0 ? Math.Max(0, total - 16) : total - leftOver;
		}

		public int GetOutputSize(int length)
		{
			int total = count + length;
			int leftOver = total % 16;
			if (leftOver == 0)
				return encrypting ? total + 16 : total;
			return total - leftOver + (encrypting ? 16 : 0);
		}

		public int ProcessBytes(byte[] input, int inOff, int length, byte[] output, int outOff)
		{
			int written = 0;
			for (int i = 0; i < length; i++)
			{
				if (count == 16)
				{
					written += cipher.ProcessBlock(buffer, 0, output, outOff + written);
					count = 0;
				}
				buffer[count++] = input[inOff + i];
			}
			return written;
		}

		public int DoFinal(byte[] output, int outOff)
		{
			if (encrypting)
			{
				int written = 0;
				if (count == 16)
				{
					written = cipher.ProcessBlock(buffer, 0, output, outOff);
					count = 0;
				}
				padding.AddPadding(buffer, count);
				written += cipher.ProcessBlock(buffer, 0, output, outOff + written);
				count = 0;
				return written;
			}
			if (count != 16)
				throw new ArgumentException("last block incomplete in decryption");
			byte[] block = new byte[16];
			cipher.ProcessBlock(buffer, 0, block, 0);
			int length = 16 - padding.PadCount(block);
			Array.Copy(block, 0, output, outOff, length);
			count = 0;
			return length;
		}
	}
}
