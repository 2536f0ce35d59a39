using System;
using System.Collections;
using System.Text;
using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Base of the barcodes: the data, the symbol table of the symbology, the sizes (in multiples
	/// of the narrow bar, xDimension) and colours, and the drawing of the symbols through
	/// BarcodeGraphics. A symbol's bars alternate bar and space starting with a bar, each element
	/// one narrow module, or wideToNarrowRatio modules when it is wide (a value above 1).
	/// </summary>
	public abstract class PDFBarcode
	{
		protected string data = "";
		protected Hashtable barcodeSymbols = new Hashtable();
		protected char startSymbol;
		protected char stopSymbol;
		protected string allowedSymbols;
		protected int[] requiredLength;
		protected bool enableCheckSum;
		protected bool displayCheckSum = true;
		protected bool displayStartStopSymbols = true;
		protected double intercharacterGapSize;
		protected double wideToNarrowRatio = 1;
		protected double barWidthReduction;
		protected double xDimension = 1;
		protected double yDimension = 50;
		protected double left;
		protected double top;
		protected double leftQuietZone;
		protected double rightQuietZone;
		protected double topQuietZone;
		protected double bottomQuietZone;
		protected PDFColor backColor;
		protected PDFColor barColor = new PDFRgbColor(0, 0, 0);
		protected PDFColor textColor = new PDFRgbColor(0, 0, 0);
		protected PDFFontBase font = new PDFFont(PDFFontFace.Helvetica, 10);
		protected BarcodeTextLocation dataDisplayLocation = BarcodeTextLocation.Below;
		internal BarcodeGraphics graphics = new BarcodeGraphics();

		protected PDFBarcode()
		{
			Initialize();
		}

		/// <summary>Gets or sets whether the symbology's check symbols are added.</summary>
		public bool EnableCheckSum { get { return enableCheckSum; } set { enableCheckSum = value; } }

		/// <summary>Gets or sets the data to encode; data the symbology cannot encode is refused.</summary>
		public string Data
		{
			get { return data; }
			set
			{
				if (!ValidateData(value))
					throw new BarcodeEncodingException("The data cannot be encoded by this barcode.");
				data = value;
			}
		}

		/// <summary>Gets or sets the left position on the canvas.</summary>
		public double Left { get { return left; } set { left = value; } }
		/// <summary>Gets or sets the top position on the canvas.</summary>
		public double Top { get { return top; } set { top = value; } }
		/// <summary>Gets or sets the width of the narrow bar.</summary>
		public double XDimension { get { return xDimension; } set { xDimension = value; } }
		/// <summary>Gets or sets the height of the bars.</summary>
		public double YDimension { get { return yDimension; } set { yDimension = value; } }
		/// <summary>Gets or sets the bar colour.</summary>
		public PDFColor BarColor { get { return barColor; } set { barColor = value; } }
		/// <summary>Gets or sets the background colour (none when null).</summary>
		public PDFColor BackColor { get { return backColor; } set { backColor = value; } }
		/// <summary>Gets or sets the text colour.</summary>
		public PDFColor TextColor { get { return textColor; } set { textColor = value; } }
		/// <summary>Gets or sets the font of the text.</summary>
		public PDFFontBase Font { get { return font; } set { font = value; } }
		/// <summary>Gets or sets where the text is shown.</summary>
		public BarcodeTextLocation DataDisplayLocation { get { return dataDisplayLocation; } set { dataDisplayLocation = value; } }

		/// <summary>Gets the width of the barcode with its quiet zones.</summary>
		public double Width { get { return GetActualWidth(); } }

		/// <summary>Gets the height of the barcode with its quiet zones and text.</summary>
		public double Height { get { return GetActualHeight(); } }

		/// <summary>
		/// Draws the barcode on a canvas at (Left, Top).
		/// </summary>
		public void Draw(PDFBasicCanvas canvas)
		{
			graphics.Canvas = canvas;
			Render();
		}

		/// <summary>Sets the symbol table and the symbology's defaults.</summary>
		protected virtual void Initialize()
		{
		}

		protected internal virtual bool ValidateData(string rawData)
		{
			if (rawData == null)
				return false;
			if (allowedSymbols != null)
				foreach (char c in rawData)
					if (allowedSymbols.IndexOf(c) < 0)
						return false;
			return requiredLength == null || Array.IndexOf(requiredLength, rawData.Length) >= 0;
		}

		protected virtual string GetDataToEncode(string originalData)
		{
			return originalData;
		}

		protected internal virtual string GetDataForChecksum()
		{
			return GetDataToEncode(data);
		}

		protected internal virtual char[] GetCheckSumSymbols()
		{
			return null;
		}

		/// <summary>The symbols drawn: start, data, check symbols and stop.</summary>
		protected virtual string GetBarcodeSymbols()
		{
			// The data is encoded first: a symbology may choose its start symbol there.
			string encoded = GetDataToEncode(data);
			StringBuilder sb = new StringBuilder();
			if (displayStartStopSymbols && startSymbol != '\0') sb.Append(startSymbol);
			sb.Append(encoded);
			char[] check = GetCheckSumSymbols();
			if (check != null) sb.Append(check);
			if (displayStartStopSymbols && stopSymbol != '\0') sb.Append(stopSymbol);
			return sb.ToString();
		}

		/// <summary>The text shown with the bars.</summary>
		protected virtual string GetBarcodeText()
		{
			char[] check = GetCheckSumSymbols();
			return displayCheckSum && check != null ? data + new string(check) : data;
		}

		internal Hashtable BarcodeSymbols { get { return barcodeSymbols; } }
		internal string AllowedSymbols { get { return allowedSymbols; } }
		internal char StartSymbol { get { return startSymbol; } }
		internal char StopSymbol { get { return stopSymbol; } }

		/// <summary>The character whose symbol has the given check value.</summary>
		protected internal char GetSymbolByValue(int value)
		{
			foreach (DictionaryEntry entry in barcodeSymbols)
			{
				BarcodeSymbol symbol = entry.Value as BarcodeSymbol;
				if (symbol != null && symbol.CheckValue == value)
					return (char)entry.Key;
			}
			return '\0';
		}

		/// <summary>The width of the bars without quiet zones, in modules (multiples of xDimension).</summary>
		protected double GetBarcodeWidth()
		{
			double width = 0;
			string symbols = GetBarcodeSymbols();
			for (int i = 0; i < symbols.Length; i++)
			{
				BarcodeSymbol symbol = barcodeSymbols[symbols[i]] as BarcodeSymbol;
				if (symbol != null)
					width += symbol.GetWidth(wideToNarrowRatio) + (i < symbols.Length - 1 ? intercharacterGapSize : 0);
			}
			return width;
		}

		protected virtual double GetActualWidth()
		{
			return (GetBarcodeWidth() + leftQuietZone + rightQuietZone) * xDimension;
		}

		protected virtual double GetActualHeight()
		{
			double text = dataDisplayLocation == BarcodeTextLocation.None ? 0 : font.Size;
			return yDimension + text + (topQuietZone + bottomQuietZone) * xDimension;
		}

		/// <summary>
		/// Draws one symbol with its left edge offset from Left and gives its width (the gap to the
		/// next symbol is the caller's).
		/// </summary>
		internal virtual double DrawSymbol(char c, double offset, double top, double height, double xDimension)
		{
			BarcodeSymbol symbol = barcodeSymbols[c] as BarcodeSymbol;
			if (symbol == null)
				return 0;
			double x = left + offset;
			for (int i = 0; i < symbol.Bars.Length; i++)
			{
				double w = (symbol.Bars[i] > 1 && wideToNarrowRatio != 1 ? wideToNarrowRatio : symbol.Bars[i]) * xDimension;
				if (i % 2 == 0)
					graphics.FillRect(x + barWidthReduction / 2, top, w - barWidthReduction, height, barColor);
				x += w;
			}
			return x - left - offset;
		}

		/// <summary>
		/// Draws the background, the symbols and the text.
		/// </summary>
		protected internal virtual void Render()
		{
			double x = xDimension;
			double height = GetActualHeight();
			if (backColor != null)
				graphics.FillRect(left, top, GetActualWidth(), height, backColor);
			double textSize = dataDisplayLocation == BarcodeTextLocation.None ? 0 : font.Size;
			bool above = dataDisplayLocation == BarcodeTextLocation.Above || dataDisplayLocation == BarcodeTextLocation.AboveEmbedded;
			double barsTop = top + topQuietZone * x + (above ? textSize : 0);
			double offset = leftQuietZone * x;
			foreach (char c in GetBarcodeSymbols())
				offset += DrawSymbol(c, offset, barsTop, yDimension, x) + intercharacterGapSize * x;
			if (textSize > 0)
			{
				string text = GetBarcodeText();
				double barsWidth = GetBarcodeWidth() * x;
				double textTop = above ? top + topQuietZone * x : barsTop + yDimension;
				graphics.WriteString(text, font, left + leftQuietZone * x, textTop, barsWidth, textSize, font.MeasureString(text), PDFTextAlign.TopCenter, textColor, null);
			}
		}
	}

	/// <summary>
	/// Base of the linear barcodes.
	/// </summary>
	public abstract class PDFUnidimensionalBarcode : PDFBarcode
	{
		protected PDFUnidimensionalBarcode()
		{
		}

		protected PDFUnidimensionalBarcode(string data, double left, double top)
		{
			Data = data;
			this.left = left;
			this.top = top;
		}
	}

	/// <summary>
	/// Base of the two-dimensional barcodes.
	/// </summary>
	public abstract class PDFBidimensionalBarcode : PDFBarcode
	{
		protected PDFBidimensionalBarcode()
		{
		}

		/// <summary>The data as bytes (Windows-1252).</summary>
		protected byte[] GetData()
		{
			return Encoding.GetEncoding(1252).GetBytes(data);
		}
	}
}

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common
{
	/// <summary>
	/// A symbol of a height-modulated (postal) barcode: each bar is full (2) or short (1) and bars
	/// are one module wide with one module between them.
	/// </summary>
	internal class HeightModulatedBarcodeSymbol : UniformWidthBarcodeSymbol
	{
		public HeightModulatedBarcodeSymbol(char symbol, int checkValue, byte[] bars)
			: base(symbol, checkValue, bars)
		{
		}
	}
}
