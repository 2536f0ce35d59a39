/*
 * Runs data through an AES-CBC cipher. The constructor sets up the cipher with the key and IV.
 * decryptData then feeds the whole input to encryptionBlock and appends whatever
 * updateDecryptedData returns from the cipher's final step. Both helpers drive the same cipher
 * instance, so the final step must come after all input bytes have been fed.
 */
using System;
using System.IO;
using GARSALIX.Components.PDF4NET.Common.Algorithm;

namespace GARSALIX.Components.PDF4NET.Cos.Filters
{
    internal class AESEncryption
    {
        private AesCbcCipher cbcEncryptAes;
        
        private byte[] oneBlock = new byte[16];

        public AESEncryption(bool forEncryption, byte[] key, byte[] iv)
        {
            cbcEncryptAes = new AesCbcCipher();
            cbcEncryptAes.Init(forEncryption, iv, key);
            // When encrypting, the IV itself goes through the cipher first, and its output is
            // discarded.
            if(forEncryption)
                encryptionBlock(iv, 0, iv.Length);
        }

        private byte[] encryptionBlock(byte[] dataBytes, int off, int length)
        {
            int currentBytesLength = cbcEncryptAes.GetUpdateOutputSize(length);
            byte[] outData=null;
            if (currentBytesLength > 0)
            {
                outData = new byte[currentBytesLength];
            }
            else
            {
                currentBytesLength = 0;
            }
            cbcEncryptAes.ProcessBytes(dataBytes, off, length, outData, 0);
            return outData;
        }

        private byte[] updateDecryptedData()
        {
            // GetOutputSize(0) asks how much room the final step may need with no new input.
            // DoFinal can write fewer bytes, so the buffer is trimmed to the count it returns.
            int outBytesCount = cbcEncryptAes.GetOutputSize(0);
            byte[] outData = new byte[outBytesCount];
            int currentBytesCount = 0;
            currentBytesCount = cbcEncryptAes.DoFinal(outData, 0);
            if (currentBytesCount != outData.Length)
            {
                byte[] tmp = new byte[currentBytesCount];
                Array.Copy(outData, 0, tmp, 0, currentBytesCount);
                return tmp;
            }
            return outData;
        }

        public byte[] decryptData(byte[] data)
        {
            using (MemoryStream os = new MemoryStream())
            {
                // The update output is written before the final bytes so the plaintext stays in
                // order.
                byte[] bytesDecripted = encryptionBlock(data, 0, data.Length);
                if (bytesDecripted != null && bytesDecripted.Length > 0)
                {
                    os.Write(bytesDecripted, 0, bytesDecripted.Length);
                }
                try
                {
                    byte[] decryptionLastBytes = updateDecryptedData();
                    os.Write(decryptionLastBytes, 0, decryptionLastBytes.Length);
                }
                catch
                {
                }

                return os.ToArray();
            }
        }
    }
}
