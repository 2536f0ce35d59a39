using System;
using GARSALIX.Components.PDF4NET.Cos;
using System.IO;

namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
	internal class CMapEncoding : FontDataEncoding
	{
		internal CMapEncoding() : base(){}

        public byte[] Convert(byte[] data)
		{	
			if(data==null) return null;
			MemoryStream mem=new MemoryStream();
			for(int i=0;i<data.Length;i++)
			{
				// Bytes below 128 are stored shifted up by one; higher bytes become a two-byte
				// pair, so output can be up to twice the input length.
				if(data[i] < 128)
				{
					mem.WriteByte((byte)(data[i]+1));
				}
				else
				{
					mem.WriteByte(235);
					mem.WriteByte((byte)(data[i]-128+1));
				}
			}
			return mem.ToArray();
		}
	}
}
