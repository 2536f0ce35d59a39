/*
 * Runs AES in cipher-block-chaining mode, one whole block per call. Init stores the IV and key,
 * and Reset copies the IV into the chaining buffer cbcV. Each ProcessBlock call then moves the
 * chain forward, so blocks must be fed in order, and Reset restarts a message under the same key.
 */
using System;
using System.Security.Cryptography;

namespace BlockCipherModes
{
	internal class CbcBlockCipher
    {
		private byte[] iv;
		private byte[] cbcV;
		private byte[] cbcNextV;
		private int blockSize;
		private AesEngine cipher;
	    private bool encrypting;

	    public CbcBlockCipher() 
        {
			cipher = new AesEngine();
			blockSize = cipher.GetBlockSize();
			iv = new byte[blockSize];
			cbcV = new byte[blockSize];
			cbcNextV = new byte[blockSize];
        }
		public AesEngine GetUnderlyingCipher()
		{
			return cipher;
		}
        public void Init(bool forEncryption, byte[] ivBytes, byte[] key)
        {
			encrypting = forEncryption;
			// An ivBytes longer than the block size throws; a shorter one leaves the rest of iv as
			// it was.
			Array.Copy(ivBytes, 0, iv, 0, ivBytes.Length);

			// Restarts the chain from the new IV before the engine is keyed.
			Reset();

			cipher.Init(encrypting, key);
        }
        public bool IsPartialBlockOkay 
		{
            get
            { 
                return false;
            }
        }
		public int GetBlockSize()
		{
			return cipher.GetBlockSize();
		}
		public int ProcessBlock(byte[] input, int inOff, byte[] output, int outOff)
		{
			if (!encrypting)
			{
                return DecryptBlock(input, inOff, output, outOff);
			}
            return EncryptBlock(input, inOff, output, outOff);
		}
        public void Reset()
        {
            Array.Copy(iv, 0, cbcV, 0, iv.Length);
            cipher.Reset();
        }
        private int EncryptBlock(byte[] input, int inOff, byte[] output, int outOff)
        {
            if (inOff + blockSize > input.Length)
            {
                throw new ArgumentException("input buffer too short");
            }

            for (int i = 0; i < blockSize; i++)
			{
				// XORs the plaintext into the previous ciphertext, which is the IV for the first
				// block; the encrypted result then becomes the next chain value.
				cbcV[i] ^= input[inOff + i];
			}

			int length = cipher.ProcessBlock(cbcV, 0, output, outOff);

			Array.Copy(output, outOff, cbcV, 0, cbcV.Length);

            return length;
        }
		private int DecryptBlock(byte[] input, int inOff, byte[] output, int outOff)
        {
			if (inOff + blockSize > input.Length)
			{
				throw new ArgumentException("input buffer too short");
			}

            // The ciphertext is saved before decrypting, so the chain value survives even when
            // input and output are the same buffer; swapping cbcV and cbcNextV afterwards avoids
            // allocating.
            Array.Copy(input, inOff, cbcNextV, 0, blockSize);

			int length = cipher.ProcessBlock(input, inOff, output, outOff);

			for (int i = 0; i < blockSize; i++)
			{
				output[outOff + i] ^= cbcV[i];
			}

			byte[] tmp = cbcV;

            cbcV = cbcNextV;
			cbcNextV = tmp;

            return length;
        }
    }
}
