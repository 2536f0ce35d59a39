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
		/// Creates an indexed space over baseColorSpace: entry i of the palette is the
		/// components of the base space at lookup[i * n], n bytes each (0..255).
		/// </summary>
		public PDFIndexedColorSpace(PDFColorSpace baseColorSpace, int maxIndex, byte[] lookup)
			: this(new PDFArray())
		{
			PDFArray raw = (PDFArray)RawColorSpace;
			raw.Add(new PDFName("/Indexed"));
			raw.Add(Reference(baseColorSpace));
			raw.Add(new PDFNumber(maxIndex));
			raw.Add(new PDFHexString(lookup));
			this.baseColorSpace = baseColorSpace;
		}

		private PDFColorSpace baseColorSpace;

		/// <summary>
		/// Gets the base colour space (null for a space read from a file).
		/// </summary>
		public PDFColorSpace BaseColorSpace
		{
			get { return baseColorSpace; }
		}

		internal override PDFRgbColor GetColor(double[] components)
		{
			PDFHexString lookup = ((PDFArray)RawColorSpace).GetItem(3) as PDFHexString;
			if (baseColorSpace == null || lookup == null)
				return null;
			byte[] table = lookup.BinaryValue;
			int n = table.Length / (MaxIndex + 1);
			byte[] entry = new byte[n];
			System.Array.Copy(table, (int)components[0] * n, entry, 0, n);
			return baseColorSpace.GetColor(entry);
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
		/// Creates a DeviceN space of the named colorants; the tint transform maps their tints
		/// to the alternate space.
		/// </summary>
		public PDFDeviceNColorSpace(string[] colorantNames, PDFColorSpace alternateColorSpace, GARSALIX.Components.PDF4NET.Functions.PDFFunction tintTransform)
			: this(new PDFArray())
		{
			PDFArray raw = (PDFArray)RawColorSpace;
			PDFArray names = new PDFArray();
			foreach (string colorant in colorantNames)
				names.Add(new PDFName("/" + colorant.Replace(" ", "#20")));
			raw.Add(new PDFName("/DeviceN"));
			raw.Add(names);
			raw.Add(Reference(alternateColorSpace));
			raw.Add(tintTransform.RawFunction);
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

		/// <summary>
		/// Creates a CalRGB space with the D65 white point, unit gammas and the identity matrix.
		/// </summary>
		public PDFCalRgbColorSpace()
			: this(new PDFArray())
		{
			((PDFArray)RawColorSpace).Add(new PDFName("/CalRGB"));
			((PDFArray)RawColorSpace).Add(new PDFDictionary());
			WhitePoint = new double[] { 0.9505, 1.000, 1.089 };
		}

		private PDFDictionary Parameters
		{
			get { return ((PDFArray)RawColorSpace).GetDictionary(1); }
		}

		/// <summary>Gets or sets the white point X Y Z.</summary>
		public double[] WhitePoint
		{
			get { return Parameters.GetArray("/WhitePoint", new PDFArray()).ToDoubleArray(); }
			set { Parameters.SetArray("/WhitePoint", new PDFArray(value)); }
		}

		/// <summary>Gets or sets the gammas of red, green and blue.</summary>
		public double[] Gamma
		{
			get { return Parameters.GetArray("/Gamma", new PDFArray(new double[] { 1, 1, 1 })).ToDoubleArray(); }
			set { Parameters.SetArray("/Gamma", new PDFArray(value)); }
		}

		/// <summary>Gets or sets the 3 x 3 matrix from the gamma-corrected components to X Y Z.</summary>
		public double[] Matrix
		{
			get { return Parameters.GetArray("/Matrix", new PDFArray(new double[] { 1, 0, 0, 0, 1, 0, 0, 0, 1 })).ToDoubleArray(); }
			set { Parameters.SetArray("/Matrix", new PDFArray(value)); }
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
