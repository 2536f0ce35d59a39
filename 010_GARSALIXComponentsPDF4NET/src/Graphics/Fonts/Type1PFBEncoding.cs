/*
 * Builds a byte sequence from data: a fixed first byte, a one- or two-byte length header, then the
 * data. Every byte after the first is then shifted by a key that depends on its position.
 */
using System;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
	internal class Type1PFBEncoding : FontDataEncoding
	{
		internal Type1PFBEncoding() : base(){}


		private byte EncrypytByte(int val, int i)
		{
			// The key depends only on position; for i=1 it is (149*2)%255+1 = 44, and sums above
			// 255 wrap down by 256.
			int key=(149 * (i+1))%255 + 1;
			int encval=val + key;
			if(encval<=255)
			{
				return (byte)encval;
			}
			return (byte)(encval-256);
		}

		public byte[] Convert(byte[] data)
		{
			if(data==null) return null;
			
			int encryptedHeaderSize=1;
			if(data.Length>249) encryptedHeaderSize++;
			byte[] laterEncryptData=new byte[1+encryptedHeaderSize+ data.Length];
			laterEncryptData[0]=231;
			if(data.Length<=249)
			{
				laterEncryptData[1]=(byte)(data.Length);
			}
			else
			{
				// Longer data splits its length over two bytes; 600 bytes gives 2+249 = 251 and
				// 600%250 = 100.
				laterEncryptData[1]=(byte)(data.Length/250 + 249);
				laterEncryptData[2]=(byte)(data.Length%250);
			}
			Array.Copy(data,0,laterEncryptData,   1+encryptedHeaderSize, data.Length);
			for(int i=1;i<laterEncryptData.Length;i++)
			{
				laterEncryptData[i]=EncrypytByte(laterEncryptData[i],i);
			}
			return laterEncryptData;
		}
	}

}
