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
	/// AES in CBC mode over whole buffers, with PKCS#7 padding: bytes are gathered into blocks,
	/// the last block is padded when encrypting and unpadded when decrypting.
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
			// When decrypting a full last block is kept back for DoFinal.
			int keep = encrypting ? total % 16 : (total % 16 == 0 ? Math.Min(16, total) : total % 16);
			return total - keep;
		}

		public int GetOutputSize(int length)
		{
			int total = count + length;
			return encrypting ? total - total % 16 + 16 : total;
		}

		public void ProcessBytes(byte[] input, int inOff, int length, byte[] output, int outOff)
		{
			for (int i = 0; i < length; i++)
			{
				if (count == 16)
				{
					cipher.ProcessBlock(buffer, 0, output, outOff);
					outOff += 16;
					count = 0;
				}
				buffer[count++] = input[inOff + i];
			}
			if (count == 16 && encrypting)
			{
				cipher.ProcessBlock(buffer, 0, output, outOff);
				count = 0;
			}
		}

		public int DoFinal(byte[] output, int outOff)
		{
			if (encrypting)
			{
				padding.AddPadding(buffer, count);
				cipher.ProcessBlock(buffer, 0, output, outOff);
				count = 0;
				return 16;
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
