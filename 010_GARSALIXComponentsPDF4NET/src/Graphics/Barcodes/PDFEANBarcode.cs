using System;
using System.Drawing;
using System.Text;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Graphics;
using BarSymbol = GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common.BarcodeSymbol;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	///		An abstract class defining common properties of EAN barcodes.
	/// </summary>
	public abstract class PDFEANBarcode : PDFUnidimensionalBarcode
	{
		#region Protected/private members
		/// <summary>
		/// Holds the 2- or 5-digit add-on; null or empty means no add-on is drawn and no width is
		/// reserved for it.
		/// </summary>
		protected string supplement;
		protected BarcodeTextLocation supplementDisplayLocation;
		protected double supplementYDimension;
		private double barReductionFactor;
		protected int groupEncodeCount;
		protected int groupDisplayCount;
		private int numberWidth;
		protected bool separateCheckDigit;
		protected bool splitData;
		protected char middleSymbol;
		/// <summary>
		/// Parity tables: setA picks, from the leading digit, which of the six left-half digits get
		/// the 0x10 offset; setB and setC do the same for 2- and 5-digit add-ons.
		/// </summary>
		private byte[][] setA;
		private byte[][] setB;
		private byte[][] setC;
		private double suppDelineatorWidth;
		#endregion

		#region Constructors
		/// <summary>
		///		Default constructor.
		/// </summary>
		public PDFEANBarcode() :
			base() {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFEANBarcode(string data, double left, double top) :
			base(data, left, top) {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFEANBarcode(string data) :
			this(data, 0, 0) {}
		#endregion

		#region Public properties
		/// <summary>
		///		Gets or sets the supplement data. If not null, the barcode will contain the
		///		supplement data. The supplement value must be 2 or 5 digits long.
		/// </summary>
		public string Supplement
		{
			get
			{
				return this.supplement;
			}
			set
			{
				// Null and empty both clear the add-on; only non-empty values are checked for
				// characters and length.
				if (value != null && value.Length > 0)
				{
					for (int i=0; i<value.Length; i++)
					{
						if (this.allowedSymbols.IndexOf(value[i]) == -1)
							throw new ArgumentOutOfRangeException(
								"Supplement",
								"Supplement contains characters that are not accepted by the barcode specification");
					}
					// Characters are checked before length, so "1a" reports bad characters rather
					// than a bad length.
					if (value.Length != 2 && value.Length != 5)
						throw new ArgumentOutOfRangeException(
							"Supplement",
							"Supplement length must be 2 or 5 digits.");
				}
				this.supplement = value;
			}
		}

		/// <summary>
		///		Gets or sets the display location of the supplement.
		/// </summary>
		public BarcodeTextLocation SupplementDisplayLocation
		{
			get
			{
				return this.supplementDisplayLocation;
			}
			set
			{
				this.supplementDisplayLocation = value;
			}
		}

		/// <summary>
		///		Gets or sets the supplement Y-dimension. The suuplement height will be scaled by this value.
		/// </summary>
		public double SupplementYDimension
		{
			get
			{
				return this.supplementYDimension;
			}
			set
			{
				if (value <= 0)
					throw new ArgumentOutOfRangeException(
						"SupplementYDimension",
						"SupplementYDimension can not be less than or equal to zero.");
				this.supplementYDimension = value;
			}
		}

		/// <summary>
		///		Gets or sets the bar reduction factor for the printing process.
		///		It represents how much a wider bar must reduced in size to compensate
		///		for the ink spread during the scanning process.
		/// </summary>
		public double BarReductionFactor
		{
			get
			{
				return this.barReductionFactor;
			}
			set
			{
				this.barReductionFactor = value;
			}
		}
		#endregion

		#region Overriden / abstract methods
		/// <summary>
		///		Initializes global variables. Must be overriden in subclasses.
		/// </summary>
		protected override void Initialize()
		{
			// Each digit symbol spans 7 modules; render uses this to size the text boxes under
			// each digit group.
			this.numberWidth = 7;
			// Gap in modules reserved between the main code and the add-on.
			this.suppDelineatorWidth = 10;
			this.font.Size = 8;
			this.startSymbol = (char)0xFD;
			this.middleSymbol = (char)0xFE;
			this.stopSymbol = (char)0xFF;
			this.allowedSymbols = "0123456789";
			this.intercharacterGapSize = 0;
			this.enableCheckSum = true;
			this.displayCheckSum = true;
			this.dataDisplayLocation = BarcodeTextLocation.BelowEmbedded;
			this.supplementDisplayLocation = BarcodeTextLocation.Above;

			this.setA = new byte[10][];
			this.setA[0] = new byte[]{ 0,0,0,0,0,0 };
			this.setA[1] = new byte[]{ 0,0,0x10,0,0x10,0x10};
			this.setA[2] = new byte[]{ 0,0,0x10,0x10,0,0x10};
			this.setA[3] = new byte[]{ 0,0,0x10,0x10,0x10,0};
			this.setA[4] = new byte[]{ 0,0x10,0,0,0x10,0x10};
			this.setA[5] = new byte[]{ 0,0x10,0x10,0,0,0x10};
			this.setA[6] = new byte[]{ 0,0x10,0x10,0x10,0,0};
			this.setA[7] = new byte[]{ 0,0x10,0,0x10,0,0x10};
			this.setA[8] = new byte[]{ 0,0x10,0,0x10,0x10,0};
			this.setA[9] = new byte[]{ 0,0x10,0x10,0,0x10,0};

			this.setB = new byte[4][];
			this.setB[0] = new byte[]{ 0,0 };
			this.setB[1] = new byte[]{ 0,0x10 };
			this.setB[2] = new byte[]{ 0x10,0 };
			this.setB[3] = new byte[]{ 0x10,0x10 };

			this.setC = new byte[10][];
			this.setC[0] = new byte[]{ 0x10,0x10,0,0,0};
			this.setC[1] = new byte[]{ 0x10,0,0x10,0,0};
			this.setC[2] = new byte[]{ 0x10,0,0,0x10,0};
			this.setC[3] = new byte[]{ 0x10,0,0,0,0x10};
			this.setC[4] = new byte[]{ 0,0x10,0x10,0,0};
			this.setC[5] = new byte[]{ 0,0,0x10,0x10,0};
			this.setC[6] = new byte[]{ 0,0,0,0x10,0x10};
			this.setC[7] = new byte[]{ 0,0x10,0,0x10,0};
			this.setC[8] = new byte[]{ 0,0x10,0,0,0x10};
			this.setC[9] = new byte[]{ 0,0,0x10,0,0x10};

			// Number C
			this.barcodeSymbols['0'] =  new BarSymbol('0', 0,new byte[]{3,2,1,1});
			this.barcodeSymbols['1'] =  new BarSymbol('1', 1,new byte[]{2,2,2,1});
			this.barcodeSymbols['2'] =  new BarSymbol('2', 2,new byte[]{2,1,2,2});
			this.barcodeSymbols['3'] =  new BarSymbol('3', 3,new byte[]{1,4,1,1});
			this.barcodeSymbols['4'] =  new BarSymbol('4', 4,new byte[]{1,1,3,2});
			this.barcodeSymbols['5'] =  new BarSymbol('5', 5,new byte[]{1,2,3,1});
			this.barcodeSymbols['6'] =  new BarSymbol('6', 6,new byte[]{1,1,1,4});
			this.barcodeSymbols['7'] =  new BarSymbol('7', 7,new byte[]{1,3,1,2});
			this.barcodeSymbols['8'] =  new BarSymbol('8', 8,new byte[]{1,2,1,3});
			this.barcodeSymbols['9'] =  new BarSymbol('9', 9,new byte[]{3,1,1,2});

			// Number B
			this.barcodeSymbols['\x10'] =  new BarSymbol('\x10', 0,new byte[]{0,1,1,2,3});
			this.barcodeSymbols['\x11'] =  new BarSymbol('\x11', 1,new byte[]{0,1,2,2,2});
			this.barcodeSymbols['\x12'] =  new BarSymbol('\x12', 2,new byte[]{0,2,2,1,2});
			this.barcodeSymbols['\x13'] =  new BarSymbol('\x13', 3,new byte[]{0,1,1,4,1});
			this.barcodeSymbols['\x14'] =  new BarSymbol('\x14', 4,new byte[]{0,2,3,1,1});
			this.barcodeSymbols['\x15'] =  new BarSymbol('\x15', 5,new byte[]{0,1,3,2,1});
			this.barcodeSymbols['\x16'] =  new BarSymbol('\x16', 6,new byte[]{0,4,1,1,1});
			this.barcodeSymbols['\x17'] =  new BarSymbol('\x17', 7,new byte[]{0,2,1,3,1});
			this.barcodeSymbols['\x18'] =  new BarSymbol('\x18', 8,new byte[]{0,3,1,2,1});
			this.barcodeSymbols['\x19'] =  new BarSymbol('\x19', 9,new byte[]{0,2,1,1,3});


			// Number A
			this.barcodeSymbols['\x00'] =  new BarSymbol('\x00', 0,new byte[]{0,3,2,1,1});
			this.barcodeSymbols['\x01'] =  new BarSymbol('\x01', 1,new byte[]{0,2,2,2,1});
			this.barcodeSymbols['\x02'] =  new BarSymbol('\x02', 2,new byte[]{0,2,1,2,2});
			this.barcodeSymbols['\x03'] =  new BarSymbol('\x03', 3,new byte[]{0,1,4,1,1});
			this.barcodeSymbols['\x04'] =  new BarSymbol('\x04', 4,new byte[]{0,1,1,3,2});
			this.barcodeSymbols['\x05'] =  new BarSymbol('\x05', 5,new byte[]{0,1,2,3,1});
			this.barcodeSymbols['\x06'] =  new BarSymbol('\x06', 6,new byte[]{0,1,1,1,4});
			this.barcodeSymbols['\x07'] =  new BarSymbol('\x07', 7,new byte[]{0,1,3,1,2});
			this.barcodeSymbols['\x08'] =  new BarSymbol('\x08', 8,new byte[]{0,1,2,1,3});
			this.barcodeSymbols['\x09'] =  new BarSymbol('\x09', 9,new byte[]{0,3,1,1,2});

			// 2-digit supp symbol
			this.barcodeSymbols['\xF0'] =  new BarSymbol('\xF0', 0,new byte[]{1,1,2});

			// 5-digit supp symbol
			this.barcodeSymbols['\xF1'] =  new BarSymbol('\xF1', 1,new byte[]{0,1,1});

			// Start/middle/stop symbols
			this.barcodeSymbols['\xFD'] =  new BarSymbol('\xFD', 0, new byte[]{1,1,1});
			// The middle guard starts with a zero-width bar, so its first element is a space and
			// the space-bar alternation stays in step.
			this.barcodeSymbols['\xFE'] =  new BarSymbol('\xFE', 0, new byte[]{0,1,1,1,1,1});
			this.barcodeSymbols['\xFF'] =  new BarSymbol('\xFF', 0, new byte[]{1,1,1});
		}

		/// <summary>
		///		Returns the first data digit. The first data digit will be displayed outside of the barcode
		///		only if the <see cref="PDFUnidimensionalBarcode.DataDisplayLocation"/> property is set to
		///		<see cref="BarcodeTextLocation.AboveEmbedded"/> or
		///		<see cref="BarcodeTextLocation.BelowEmbedded"/>. Otherwise, it will be displayed as a part
		///		of the data to be encoded.
		/// </summary>
		/// <returns>The first data digit.</returns>
		protected virtual string GetFirstDigit()
		{
			string data = GetBarcodeText();
			return (data.Substring(0, 1));
		}

		/// <summary>
		///		Gets the actual barcode width.
		/// </summary>
		/// <returns>The actual barcode width.</returns>
		protected override double GetActualWidth()
		{
			double actualWidth = base.GetActualWidth();
			if (this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded ||
				this.dataDisplayLocation == BarcodeTextLocation.BelowEmbedded)
			{
				string firstDigit = GetFirstDigit();
				// The first digit's width is added twice: once for the digit printed left of the
				// bars and once more as balancing space on the right, unless a separate check
				// digit takes that place.
				if (firstDigit.Length > 0)
					actualWidth += this.font.MeasureString(firstDigit);
				if (this.separateCheckDigit)
				{
					char [] checkSumSymbols = GetCheckSumSymbols();
					actualWidth += this.font.MeasureString(new string(checkSumSymbols));
				}
				else if (firstDigit.Length > 0)
					actualWidth += this.font.MeasureString(firstDigit);

			}
			actualWidth += GetSupplementWidth();
			return(actualWidth);
		}

		/// <summary>
		///		Returns the actual height of the drawn barcode. The actual height depends the font used for
		///		data/supplement display and the selected display option.
		/// </summary>
		/// <returns>Actual barcode height.</returns>
		protected override double GetActualHeight()
		{
			double actualHeight;
			// Quiet zones are in modules, so they are scaled by the module width; yDimension is
			// already in page units.
			actualHeight = this.yDimension + (topQuietZone + bottomQuietZone) * this.xDimension;

			if (this.dataDisplayLocation != BarcodeTextLocation.None)
			{
				double fontSize = this.font.Size;
				if (this.dataDisplayLocation == BarcodeTextLocation.Above ||
					this.dataDisplayLocation == BarcodeTextLocation.Below)
					actualHeight += fontSize;
				if (this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded ||
					this.dataDisplayLocation == BarcodeTextLocation.BelowEmbedded)
					actualHeight += fontSize / 2;
			}
			return actualHeight;
		}

		/// <summary>
		///		Returns the check sum symbols.
		/// </summary>
		/// <returns></returns>
		internal protected override char[] GetCheckSumSymbols()
		{
			return(GetCheckSumSymbols(this.data));
		}

		/// <summary>
		///		Returns the check sum symbols. An overloaded version that supports cached EANs.
		///		The check sum is calculated for the data passed as the argument.
		/// </summary>
		/// <returns></returns>
		protected char[] GetCheckSumSymbols(string data)
		{
			char[] ret = new char[1];
			int checkSum = 0;
			bool firstHalf = true;
			// The prefix takes part in the check digit. Weights run 3,1,3,... from the rightmost
			// digit, e.g. "12" gives 2*3 + 1*1 = 7, so the check digit is 3.
			string checkSumData = GetDataPrefix() + data;

			// Starting from the right and working to the left, 
			for (int i=checkSumData.Length-1; i>=0; i--)
			{

				// every other character is multiplied by 3.
				int weight = firstHalf ? 3 : 1;
				// Assumes only digits reach this point; any other character gives a wrong weighted
				// value with no error.
				int number = checkSumData[i] - '0';
				checkSum += number * weight;
				firstHalf = !firstHalf;
			}
			// The value is then subtracted from the next higher multiple of 10.
			if ((checkSum % 10) == 0)
				ret[0] = (char)'0';
			else
				ret[0] = (char) ('0' + (10 - checkSum % 10));
			return(ret);
		}

		/// <summary>
		///		Returns the data to be encoded.
		/// </summary>
		/// <returns>Data to be encoded.</returns>
		protected override string GetBarcodeText()
		{
			char [] checkSumSymbols = null;
			string checkSum = "";
			// With the check sum off, the text is only prefix plus data, so GetDataToEncode splits
			// a string one character shorter.
			if (this.enableCheckSum)
			{
				checkSumSymbols = GetCheckSumSymbols();
				for (int i=0; i<checkSumSymbols.Length; i++)
					checkSum += checkSumSymbols[i];
			}

			return(GetDataPrefix() + this.data + checkSum);
		}

		/// <summary>
		///		Returns the data prefix. The method must be overriden in subclasses if a prefix, such as
		///		an extended code, needs to be added to the barcode text. The prefix will be included in
		///		the barcode text drawn below the barcode symbols, and be considered for the check sum.
		///		Empty string by default.
		/// </summary>
		/// <returns>The data prefix. Empty string by default.</returns>
		protected virtual string GetDataPrefix()
		{
			return("");
		}

		/// <summary>
		///		Returns the barcode symbols.
		/// </summary>
		/// <returns></returns>
		protected override string GetBarcodeSymbols()
		{
			string startChar = this.startSymbol == '\0' || !this.displayStartStopSymbols ? "" : new string(this.startSymbol, 1);
			string stopChar = this.stopSymbol == '\0' || !this.displayStartStopSymbols ? "" :  new string(this.stopSymbol, 1);
			string originalData = GetBarcodeText();
			string data = startChar + GetDataToEncode(originalData) + stopChar;
			return(data);
		}

		/// <summary>
		///		Returns the data to be encoded.
		/// </summary>
		protected override string GetDataToEncode(string originalData)
		{
			StringBuilder sb = new StringBuilder();

			// The first digit is not drawn as bars. It chooses the parity row, and each left-half
			// digit adds 0 or 0x10 to pick its A or B symbol. For 13 characters, count = 6.
			int firstDigit = originalData[0] - '0';
			byte[] setA = this.setA[firstDigit];
			int count = (originalData.Length - 1) / 2;
			for (int i=1; i<=count; i++)
			{
				int digit = originalData[i] - '0';
				digit += setA[i-1];
				sb.Append((char)digit);
			}

			sb.Append(this.middleSymbol);
			// Right-half digits stay as '0'-'9', which are the keys of the right-half patterns.
			sb.Append(originalData.Substring(count+1));
			
			return(sb.ToString());
		}

		/// <summary>
		///		Renders the barcode.
		/// </summary>
		protected internal override void Render()
		{
			double x = this.xDimension;
			double barHeight = this.yDimension;
			double actualHeight = GetActualHeight();
			double width = this.Width;
			double textWidth = 0;
			double fontSize = 0;
			string barcodeText = GetBarcodeText();
			textWidth = this.font.MeasureString(barcodeText);
			fontSize = this.font.Size;

			// Only the embedded layouts need guard bars taller than the digits; every other layout
			// uses the base drawing plus the add-on.
			if (this.dataDisplayLocation != BarcodeTextLocation.AboveEmbedded &&
				this.dataDisplayLocation != BarcodeTextLocation.BelowEmbedded)
			{
				base.Render();
				RenderSupplement(actualHeight - (this.topQuietZone + this.bottomQuietZone) * x, fontSize);
				return;
			}

			string symbols = GetBarcodeSymbols();
			double barcodeWidth = GetBarcodeWidth();
			if (barcodeWidth == 0)
				return; // nothing to do

			double top = this.top + this.topQuietZone * x;
			if (this.backColor != null)
				graphics.FillRect(this.left, this.top, width, actualHeight, this.backColor);

			// From here on actualHeight excludes the quiet zones, and it is passed in that form to
			// RenderSupplement.
			actualHeight -= (this.topQuietZone + this.bottomQuietZone) * x;
			double firstDigitWidth = this.font.MeasureString(GetFirstDigit());
			double checkDigitWidth = 0;
			if (this.separateCheckDigit)
			{
				char[] checkSumSymbols = GetCheckSumSymbols();
				checkDigitWidth = this.font.MeasureString(new string(checkSumSymbols));
			}

			// draw the bars; guard bars are drawn longer than the data bars
			double currentLeft = firstDigitWidth + this.leftQuietZone * x;
			double textSpace = 0;
			double barOffset = 0;
			for (int i=0; i<symbols.Length; i++)
			{
				// Start, stop and (when split) middle guard are the symbols at indices 0, last and
				// Length/2. They keep full height; the data bars are shortened by half the font
				// size to leave room for digits.
				if (i == 0 || i == symbols.Length - 1 || (this.splitData && i == symbols.Length / 2))
					textSpace = 0;
				else
					textSpace = fontSize / 2;
				if (this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded)
					barOffset = textSpace + fontSize / 2;
				double w = DrawSymbol(symbols[i], currentLeft, top + barOffset, barHeight - textSpace, x);
				currentLeft += w;
			}

			// print the first digit outside of the bars
			if (firstDigitWidth > 0)
			{
				PDFTextAlign firstDigitAlign = (this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded) ?
					PDFTextAlign.TopLeft : PDFTextAlign.BottomLeft;
				graphics.WriteString(GetFirstDigit(), this.font, this.left + this.leftQuietZone * x, top + fontSize / 2,
					firstDigitWidth, actualHeight - fontSize, firstDigitWidth, firstDigitAlign, this.textColor, null);
			}

			PDFTextAlign dataAlign = (this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded) ?
				PDFTextAlign.TopCenter : PDFTextAlign.BottomCenter;
			double guardWidth = 3 * x;
			if (this.splitData)
			{
				// When the first digit is printed outside the bars it is skipped here, so the
				// groups start at index 1.
				int startIndex = firstDigitWidth > 0 ? 1 : 0;
				// Each group is centred over its encoded digits, e.g. EAN-13 gives 7 * 6 = 42
				// modules per group.
				double groupWidth = this.numberWidth * x * this.groupEncodeCount;
				string firstGroup = barcodeText.Substring(startIndex, this.groupDisplayCount);
				textWidth = this.font.MeasureString(firstGroup);
				graphics.WriteString(firstGroup, this.font, this.left + this.leftQuietZone * x + firstDigitWidth + guardWidth,
					top, groupWidth, actualHeight, textWidth, dataAlign, this.textColor, null);

				string secondGroup = barcodeText.Substring(this.groupDisplayCount + startIndex);
				if (this.separateCheckDigit)
					secondGroup = secondGroup.Substring(0, secondGroup.Length - 1);
				textWidth = this.font.MeasureString(secondGroup);
				graphics.WriteString(secondGroup, this.font,
					this.left + this.leftQuietZone * x + firstDigitWidth + guardWidth + groupWidth + guardWidth + x,
					top, groupWidth, actualHeight, textWidth, dataAlign, this.textColor, null);
			}
			else
			{
				// requiredLength[0] is the data length without the check digit, e.g. 12 digits
				// give 84 modules plus the 3-module guard.
				textWidth = this.numberWidth * x * this.requiredLength[0] + guardWidth;
				string text = barcodeText;
				if (firstDigitWidth > 0)
					text = text.Substring(1);
				if (this.separateCheckDigit)
					text = text.Substring(0, text.Length - 1);
				graphics.WriteString(text, this.font, this.left + this.leftQuietZone * x + firstDigitWidth + 1 + guardWidth,
					top, textWidth, actualHeight, textWidth, dataAlign, this.textColor, null);
			}

			// print the check digit outside of the bars
			if (this.separateCheckDigit)
			{
				// base.GetActualWidth covers quiet zones and bars only, so subtracting the zones
				// leaves the bar width; the check digit goes just right of the bars.
				double barsWidth = base.GetActualWidth() - (this.leftQuietZone + this.rightQuietZone) * x;
				string checkDigit = barcodeText.Substring(barcodeText.Length - 1);
				graphics.WriteString(checkDigit, this.font, this.left + this.leftQuietZone * x + firstDigitWidth + barsWidth,
					top + fontSize / 2, checkDigitWidth, actualHeight - fontSize, checkDigitWidth, dataAlign, this.textColor, null);
			}

			RenderSupplement(actualHeight, fontSize);
		}

		/// <summary>
		///		Draws a single symbol and returns its width. The bar reduction factor is applied
		///		to the symbols that need compensation for the ink spread.
		/// </summary>
		internal override double DrawSymbol(char ch, double offset, double top, double height, double xDimension)
		{
			// Bar width reduction: for these digits the nearby bar and space edges are shifted by
			// BarReductionFactor modules in the given direction, and the sign flips between bar
			// and space. All other symbols have zero reduction.
			int direction = 1;
			double reduction = 0;
			switch (ch)
			{
				case '\x01':
				case '\x02':
				case '\x17':
				case '\x18':
				case '7':
				case '8':
					reduction = this.barReductionFactor;
					direction = -1;
					break;
				case '\x07':
				case '\x08':
				case '\x11':
				case '\x12':
				case '1':
				case '2':
					reduction = -this.barReductionFactor;
					direction = 1;
					break;
			}

			BarSymbol symbol = (BarSymbol) this.barcodeSymbols[ch];
			double lStart = offset;
			offset = this.left + offset;

			if (symbol != null)
			{
				double adjustment = xDimension * reduction;
				for (int i=0; i < symbol.Bars.Length; i++)
				{
					// Even indices are bars and odd indices spaces. A bar is skipped when the
					// width reduction would leave it zero or negative, but its space is still
					// advanced.
					if (i % 2 == 0 && symbol.Bars[i] * xDimension - this.barWidthReduction > 0)
						graphics.FillRect(offset + this.barWidthReduction / 2, top,
							symbol.Bars[i] * xDimension - this.barWidthReduction - adjustment, height, this.barColor);
					// Zero-width elements do not flip the direction, so the reduction stays
					// matched to the real bar/space sequence.
					if (symbol.Bars[i] > 0)
					{
						offset = offset + symbol.Bars[i] * xDimension + direction * adjustment;
						direction = -direction;
					}
				}
			}
			// Returns the width consumed relative to the offset passed in, since offset was
			// converted to an absolute page position above.
			return(offset - this.left - lStart);
		}
		#endregion

		#region Supplements
		/// <summary>
		///		Returns the supplement value.
		/// </summary>
		/// <returns>The supplement value.</returns>
		private int GetSupplementValue()
		{
			int result = 0;
			// The 2-digit parity comes from the value mod 4, e.g. "34" gives 2, which selects
			// setB[2].
			if (this.supplement.Length == 2)
			{
				int iSuppNum = Int32.Parse(this.supplement);
				result = iSuppNum % 4;
			}
			if (this.supplement.Length == 5)
			{
				int digit1 = (int)(this.supplement[0] - '0');
				int digit2 = (int)(this.supplement[1] - '0');
				int digit3 = (int)(this.supplement[2] - '0');
				int digit4 = (int)(this.supplement[3] - '0');
				int digit5 = (int)(this.supplement[4] - '0');

				// The 5-digit parity uses weights 3 and 9 on odd and even positions, e.g. "52495"
				// gives (5+4+5)*3 + (2+9)*9 = 141, so the parity is 1.
				int oddDigits = (digit1 + digit3 + digit5) * 3;
				int evenDigits = (digit2 + digit4) * 9;
				result = (oddDigits + evenDigits) % 10;
			}
			return(result);
		}

		/// <summary>
		///		Returns the test to compose the supplement.
		/// </summary>
		/// <returns></returns>
		private string GetSupplementData()
		{
			StringBuilder sb = new StringBuilder();

			// start symbol
			sb.Append((char)0xF0);

			int supp = GetSupplementValue();
			// get byte array for specific supplement value to be used in encoding

			byte[] setData;
			if (this.supplement.Length == 2)
				setData = this.setB[supp];
			else
				setData = this.setC[supp];

			for (int i=0; i<this.supplement.Length; i++)
			{
				// Adding 0 or 0x10 selects the A or B left-half pattern for each add-on digit;
				// add-on digits never use the right-half patterns.
				int digit = (int)(this.supplement[i] - '0');
				digit += setData[i];
				sb.Append((char)digit);
				if (i != this.supplement.Length - 1)
					sb.Append((char)0xF1);
			}
			return(sb.ToString());
		}

		/// <summary>
		///		Returns the supplement's total width.
		/// </summary>
		/// <returns>The supplement's total body width.</returns>
		private double GetSupplementWidth()
		{
			double w =  0;
			if (this.supplement!= null && this.supplement.Length > 0)
			{
				string symbol = GetSupplementData();
				for (int i=0; i<symbol.Length; i++)
				{
					BarSymbol symbolData = (BarSymbol) this.barcodeSymbols[symbol[i]];
					// Each width is read at one module and then scaled by the module width.
					w += symbolData.GetWidth(1) * this.xDimension;
				}
				
				w += this.suppDelineatorWidth * this.xDimension + this.rightQuietZone * this.xDimension;
			}
			return(w);
		}

		/// <summary>
		///		Renders supplements.
		/// </summary>
		private void RenderSupplement(double lineWidth, double fontSize)
		{
			if (this.supplement == null || this.supplement.Length == 0)
				return;

			double x = this.xDimension;
			double supHeight = this.supplementYDimension;
			double actualHeight = supHeight;
			if (this.supplementDisplayLocation != BarcodeTextLocation.None)
				actualHeight += fontSize;
			double totalSupWidth = GetSupplementWidth() - this.suppDelineatorWidth * x;
			// The add-on is drawn flush with the right edge of the whole barcode, after the
			// delineator gap.
			double delimWidth = this.Width - totalSupWidth;
			double w;
			// The add-on block is centred vertically within the main bar area.
			double top = this.top + this.topQuietZone*this.xDimension + (lineWidth-actualHeight) / 2;
			double originalTop = top;
			if (this.supplementDisplayLocation == BarcodeTextLocation.Above ||
				this.supplementDisplayLocation == BarcodeTextLocation.AboveEmbedded)
			{
				originalTop += fontSize;
			}
			string symbol = GetSupplementData();
			for (int i=0; i<symbol.Length; i++)
			{
				w = DrawSymbol(symbol[i], delimWidth, originalTop, supHeight, x);
				delimWidth += w;
			}

			// print supplementData
			if (this.supplementDisplayLocation != BarcodeTextLocation.None)
			{
				PDFTextAlign hSupAlign = ((this.supplementDisplayLocation == BarcodeTextLocation.AboveEmbedded ||
					this.supplementDisplayLocation == BarcodeTextLocation.Above) ? 
					PDFTextAlign.TopCenter : PDFTextAlign.BottomCenter);
				double suppStrWidth = this.font.MeasureString(this.supplement);
				graphics.WriteString(this.supplement, this.font, this.left+this.Width-totalSupWidth, top, 
					totalSupWidth, actualHeight, suppStrWidth, hSupAlign, this.textColor, null);
			}
		}
		#endregion
	}
}
