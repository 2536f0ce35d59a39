/*
 * Adds and checks PKCS#7 padding in place. AddPadding fills from inOff to the end with the pad
 * count, so inOff 11 in a 16-byte block writes five bytes of 5; PadCount checks the trailing bytes
 * and returns that count.
 */
using System;

namespace BlockCipherPaddings
{
	/// <summary>
	/// PKCS#7 block padding.
	/// </summary>
	internal class Pkcs7Padding 
	{
		public int AddPadding(byte[] input, int inOff)
		{
			byte code = (byte)(input.Length - inOff);

			while (inOff < input.Length)
			{
				input[inOff] = code;
				inOff++;
			}

			return code;
		}
		public int PadCount(byte[] input)
		{
			int count = input[input.Length - 1] & 0xff;

			if (count > input.Length)
			{
				throw new ArgumentException("pad block corrupted");
			}

			for (int i = 1; i <= count; i++)
			{
				if (input[input.Length - i] != count)
				{
					throw new ArgumentException("pad block corrupted");
				}
			}

			return count;
		}
	}

}
