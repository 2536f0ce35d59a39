using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	/// <summary>
	/// DeviceGray, DeviceRGB or DeviceCMYK. Content names these spaces directly.
	/// </summary>
	public class PDFDeviceColorSpace : PDFColorSpace
	{
		public PDFDeviceColorSpace(PDFDeviceColorSpaceType deviceType)
			: this(new PDFName("/" + deviceType.ToString()))
		{
		}

		internal PDFDeviceColorSpace(PDFName rawName)
			: base(rawName)
		{
			name = rawName.ToString();
			switch (name)
			{
				case "/DeviceRGB": type = PDFColorSpaceType.DeviceRGB; break;
				case "/DeviceCMYK": type = PDFColorSpaceType.DeviceCMYK; break;
				case "/DeviceGray": type = PDFColorSpaceType.DeviceGray; break;
			}
		}

		internal override PDFRgbColor GetColor(double[] components)
		{
			if (type == PDFColorSpaceType.DeviceGray)
				return new PDFRgbColor((byte)(components[0] * 255), (byte)(components[0] * 255), (byte)(components[0] * 255));
			if (type == PDFColorSpaceType.DeviceCMYK)
			{
				double k = components[3];
				return new PDFRgbColor((byte)(255 * (1 - components[0]) * (1 - k)), (byte)(255 * (1 - components[1]) * (1 - k)), (byte)(255 * (1 - components[2]) * (1 - k)));
			}
			return new PDFRgbColor((byte)(components[0] * 255), (byte)(components[1] * 255), (byte)(components[2] * 255));
		}
	}

	/// <summary>
	/// [/Indexed base hival lookup].
	/// </summary>
	public class PDFIndexedColorSpace : PDFColorSpace
	{
		internal PDFIndexedColorSpace(PDFArray rawColorSpace)
			: base(rawColorSpace)
		{
			type = PDFColorSpaceType.Indexed;
		}

		/// <summary>
		/// Gets the highest index (hival).
		/// </summary>
		public int MaxIndex
		{
			get { return ((PDFArray)RawColorSpace).GetInt(2); }
		}
	}

	/// <summary>
	/// [/DeviceN names alternate tint].
	/// </summary>
	public class PDFDeviceNColorSpace : PDFColorSpace
	{
		internal PDFDeviceNColorSpace(PDFArray rawColorSpace)
			: base(rawColorSpace)
		{
			type = PDFColorSpaceType.DeviceN;
		}

		/// <summary>
		/// Gets the names of the colorants.
		/// </summary>
		public List<string> ColorantNames
		{
			get
			{
				List<string> names = new List<string>();
				PDFArray array = ((PDFArray)RawColorSpace).GetArray(1);
				for (int i = 0; array != null && i < array.Length; i++)
					names.Add(array.GetString(i));
				return names;
			}
		}
	}

	/// <summary>
	/// [/CalRGB dictionary].
	/// </summary>
	public class PDFCalRgbColorSpace : PDFColorSpace
	{
		internal PDFCalRgbColorSpace(PDFArray rawColorSpace)
			: base(rawColorSpace)
		{
			type = PDFColorSpaceType.CalRGB;
		}
	}

	/// <summary>
	/// [/ICCBased stream].
	/// </summary>
	public class PDFICCColorSpace : PDFColorSpace
	{
		internal PDFICCColorSpace(PDFArray rawColorSpace)
			: base(rawColorSpace)
		{
			type = PDFColorSpaceType.ICCBased;
		}
	}
}
