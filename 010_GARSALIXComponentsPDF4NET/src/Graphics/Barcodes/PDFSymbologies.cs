using System.Text;
using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// The Code 128 symbol character widths (bar, space, bar, space, bar, space in modules) of
	/// values 0 to 105, then the stop pattern, and the keys the code sets use for the special
	/// symbols.
	/// </summary>
	internal static class Code128Patterns
	{
		internal static readonly string[] Widths = {
			"212222", "222122", "222221", "121223", "121322", "131222", "122213", "122312", "132212", "221213",
			"221312", "231212", "112232", "122132", "122231", "113222", "123122", "123221", "223211", "221132",
			"221231", "213212", "223112", "312131", "311222", "321122", "321221", "312212", "322112", "322211",
			"212123", "212321", "232121", "111323", "131123", "131321", "112313", "132113", "132311", "211313",
			"231113", "231311", "112133", "112331", "132131", "113123", "113321", "133121", "313121", "211331",
			"231131", "213113", "213311", "213131", "311123", "311321", "331121", "312113", "312311", "332111",
			"314111", "221411", "431111", "111224", "111422", "121124", "121421", "141122", "141221", "112214",
			"112412", "122114", "122411", "142112", "142211", "241211", "221114", "413111", "241112", "134111",
			"111242", "121142", "121241", "114212", "124112", "124211", "411212", "421112", "421211", "212141",
			"214121", "412121", "111143", "111341", "131141", "114113", "114311", "411113", "411311", "113141",
			"114131", "311141", "411131", "211412", "211214", "211232", "2331112" };

		internal const char Fnc1 = '\u00F0', Fnc2 = '\u00F1', Fnc3 = '\u00F2', Fnc4 = '\u00F3', Shift = '\u00F4';
		internal const char StartA = '\u00F5', StartB = '\u00F6', StartC = '\u00F7';
		internal const char CodeA = '\u00FA', CodeB = '\u00FB', CodeC = '\u00FC', Stop = '\u00FF';

		internal static void Add(PDFBarcode barcode, char key, int value)
		{
			string widths = Widths[value];
			byte[] bars = new byte[widths.Length];
			for (int i = 0; i < bars.Length; i++)
				bars[i] = (byte)(widths[i] - '0');
			barcode.BarcodeSymbols[key] = new BarcodeSymbol(key, value, bars);
		}

		/// <summary>Adds the symbols common to a code set: the start of the set and the stop.</summary>
		internal static void AddStartStop(PDFBarcode barcode, char start, int startValue)
		{
			Add(barcode, start, startValue);
			Add(barcode, Stop, 106);
		}

		/// <summary>
		/// Builds a 2 of 5 style symbol: the narrow/wide flags of one digit go to the elements of
		/// the given parity (0 for bars, 1 for spaces), the others stay narrow.
		/// </summary>
		internal static byte[] TwoOfFive(int digit)
		{
			// N = narrow, W = wide, for the digits 0 to 9 (the standard 2 of 5 weights 1-2-4-7-0).
			string[] patterns = { "NNWWN", "WNNNW", "NWNNW", "WWNNN", "NNWNW", "WNWNN", "NWWNN", "NNNWW", "WNNWN", "NWNWN" };
			byte[] result = new byte[5];
			for (int i = 0; i < 5; i++)
				result[i] = (byte)(patterns[digit][i] == 'W' ? 2 : 1);
			return result;
		}
	}

	/// <summary>Code 128 with code set A: upper case, digits, punctuation and control characters.</summary>
	public class PDFCode128ABarcode : PDFCode128Barcode
	{
		public PDFCode128ABarcode() { isMixedBarcode = false; }
		public PDFCode128ABarcode(string data, double left, double top) : this() { Data = data; this.left = left; this.top = top; }

		protected override void Initialize()
		{
			base.Initialize();
			StringBuilder allowed = new StringBuilder();
			for (int value = 0; value < 96; value++)
			{
				char c = (char)(value < 64 ? value + 32 : value - 64);
				allowed.Append(c);
				Code128Patterns.Add(this, c, value);
			}
			allowedSymbols = allowed + "\u00F0\u00F1\u00F2\u00F3\u00F4";
			Code128Patterns.Add(this, Code128Patterns.Fnc3, 96);
			Code128Patterns.Add(this, Code128Patterns.Fnc2, 97);
			Code128Patterns.Add(this, Code128Patterns.Shift, 98);
			Code128Patterns.Add(this, Code128Patterns.CodeC, 99);
			Code128Patterns.Add(this, Code128Patterns.CodeB, 100);
			Code128Patterns.Add(this, Code128Patterns.Fnc4, 101);
			Code128Patterns.Add(this, Code128Patterns.Fnc1, 102);
			Code128Patterns.AddStartStop(this, Code128Patterns.StartA, 103);
			startSymbol = Code128Patterns.StartA;
			stopSymbol = Code128Patterns.Stop;
		}

		/// <summary>Each character is its own symbol in this code set.</summary>
		protected override string GetDataToEncode(string originalData)
		{
			return originalData;
		}
	}

	/// <summary>Code 128 with code set B: the printable ASCII characters.</summary>
	public class PDFCode128BBarcode : PDFCode128Barcode
	{
		public PDFCode128BBarcode() { isMixedBarcode = false; }
		public PDFCode128BBarcode(string data, double left, double top) : this() { Data = data; this.left = left; this.top = top; }

		protected override void Initialize()
		{
			base.Initialize();
			StringBuilder allowed = new StringBuilder();
			for (int value = 0; value < 96; value++)
			{
				allowed.Append((char)(value + 32));
				Code128Patterns.Add(this, (char)(value + 32), value);
			}
			allowedSymbols = allowed + "\u00F0\u00F1\u00F2\u00F3\u00F4";
			Code128Patterns.Add(this, Code128Patterns.Fnc3, 96);
			Code128Patterns.Add(this, Code128Patterns.Fnc2, 97);
			Code128Patterns.Add(this, Code128Patterns.Shift, 98);
			Code128Patterns.Add(this, Code128Patterns.CodeC, 99);
			Code128Patterns.Add(this, Code128Patterns.Fnc4, 100);
			Code128Patterns.Add(this, Code128Patterns.CodeA, 101);
			Code128Patterns.Add(this, Code128Patterns.Fnc1, 102);
			Code128Patterns.AddStartStop(this, Code128Patterns.StartB, 104);
			startSymbol = Code128Patterns.StartB;
			stopSymbol = Code128Patterns.Stop;
		}

		/// <summary>Each character is its own symbol in this code set.</summary>
		protected override string GetDataToEncode(string originalData)
		{
			return originalData;
		}
	}

	/// <summary>Code 128 with code set C: pairs of digits, one symbol a pair.</summary>
	public class PDFCode128CBarcode : PDFCode128Barcode
	{
		private bool computingCheckSum;

		public PDFCode128CBarcode() { isMixedBarcode = false; }
		public PDFCode128CBarcode(string data, double left, double top) : this() { Data = data; this.left = left; this.top = top; }

		protected override void Initialize()
		{
			base.Initialize();
			for (int value = 0; value < 100; value++)
				Code128Patterns.Add(this, (char)value, value);
			allowedSymbols = "0123456789";
			Code128Patterns.Add(this, Code128Patterns.CodeB, 100);
			Code128Patterns.Add(this, Code128Patterns.CodeA, 101);
			Code128Patterns.Add(this, Code128Patterns.Fnc1, 102);
			Code128Patterns.AddStartStop(this, Code128Patterns.StartC, 105);
			startSymbol = Code128Patterns.StartC;
			stopSymbol = Code128Patterns.Stop;
		}

		/// <summary>Only an even count of digits fills the digit pairs.</summary>
		protected internal override bool ValidateData(string rawData)
		{
			return base.ValidateData(rawData) && (requiredLength != null || rawData.Length % 2 == 0);
		}

		/// <summary>Turns each pair of digits into the key of its symbol (0 to 99); other symbols stay.</summary>
		protected override string GetDataToEncode(string originalData)
		{
			StringBuilder sb = new StringBuilder();
			for (int i = 0; i < originalData.Length; i++)
			{
				if (i + 1 < originalData.Length && char.IsDigit(originalData[i]) && char.IsDigit(originalData[i + 1]))
				{
					sb.Append((char)((originalData[i] - '0') * 10 + originalData[i + 1] - '0'));
					i++;
				}
				else
					sb.Append(originalData[i]);
			}
			return sb.ToString();
		}

		/// <summary>
		/// The modulo 103 check symbol over the symbols that GetBarcodeSymbols puts before it
		/// (the GS1 forms add FNC1 and their own check digit), each weighted by its position.
		/// </summary>
		protected internal override char[] GetCheckSumSymbols()
		{
			if (!enableCheckSum)
				return null;
			// While the symbols are gathered, the check symbol's own place holds the start symbol,
			// which the sum skips.
			if (computingCheckSum)
				return new char[] { startSymbol };
			string symbols;
			computingCheckSum = true;
			try
			{
				symbols = GetBarcodeSymbols();
			}
			finally
			{
				computingCheckSum = false;
			}
			int sum = 105, weight = 1;
			foreach (char c in symbols)
			{
				BarcodeSymbol symbol = barcodeSymbols[c] as BarcodeSymbol;
				if (c != startSymbol && c != stopSymbol && symbol != null)
					sum += symbol.CheckValue * weight++;
			}
			return new char[] { GetSymbolByValue(sum % 103) };
		}
	}

	/// <summary>Code 2 of 5 (industrial): the digits in the bars, narrow spaces.</summary>
	public class PDFCode25Barcode : PDFUnidimensionalBarcode
	{
		public PDFCode25Barcode() { intercharacterGapSize = 1; }
		public PDFCode25Barcode(string data, double left, double top) : base(data, left, top) { intercharacterGapSize = 1; }

		protected override void Initialize()
		{
			allowedSymbols = "0123456789";
			wideToNarrowRatio = 3;
			leftQuietZone = rightQuietZone = 10;
			for (int digit = 0; digit < 10; digit++)
			{
				byte[] bars = Code128Patterns.TwoOfFive(digit);
				barcodeSymbols[(char)('0' + digit)] = new BarcodeSymbol((char)('0' + digit), digit,
					new byte[] { bars[0], 1, bars[1], 1, bars[2], 1, bars[3], 1, bars[4] });
			}
			startSymbol = '\u00FE';
			stopSymbol = '\u00FF';
			barcodeSymbols[startSymbol] = new BarcodeSymbol(startSymbol, 0, new byte[] { 2, 1, 2, 1, 1 });
			barcodeSymbols[stopSymbol] = new BarcodeSymbol(stopSymbol, 0, new byte[] { 2, 1, 1, 1, 2 });
		}

		/// <summary>The modulo 10 check digit, weights 3 and 1 from the rightmost digit.</summary>
		protected internal override char[] GetCheckSumSymbols()
		{
			return enableCheckSum ? new char[] { Modulo10(data) } : null;
		}

		internal static char Modulo10(string digits)
		{
			int sum = 0;
			for (int i = 0; i < digits.Length; i++)
				sum += (digits[digits.Length - 1 - i] - '0') * (i % 2 == 0 ? 3 : 1);
			return (char)('0' + (10 - sum % 10) % 10);
		}
	}

	/// <summary>Interleaved 2 of 5: digit pairs, the first digit in the bars, the second in the spaces.</summary>
	public class PDFCode25InterleavedBarcode : PDFUnidimensionalBarcode
	{
		public PDFCode25InterleavedBarcode() { }
		public PDFCode25InterleavedBarcode(string data, double left, double top) : base(data, left, top) { }

		protected override void Initialize()
		{
			allowedSymbols = "0123456789";
			wideToNarrowRatio = 3;
			leftQuietZone = rightQuietZone = 10;
			for (int pair = 0; pair < 100; pair++)
			{
				byte[] bars = Code128Patterns.TwoOfFive(pair / 10), spaces = Code128Patterns.TwoOfFive(pair % 10);
				byte[] pattern = new byte[10];
				for (int i = 0; i < 5; i++)
				{
					pattern[2 * i] = bars[i];
					pattern[2 * i + 1] = spaces[i];
				}
				barcodeSymbols[PairKey(pair)] = new BarcodeSymbol(PairKey(pair), pair, pattern);
			}
			startSymbol = '\u00FE';
			stopSymbol = '\u00FF';
			barcodeSymbols[startSymbol] = new BarcodeSymbol(startSymbol, 0, new byte[] { 1, 1, 1, 1 });
			barcodeSymbols[stopSymbol] = new BarcodeSymbol(stopSymbol, 0, new byte[] { 2, 1, 1 });
		}

		private static char PairKey(int pair)
		{
			return (char)(0x100 + pair);
		}

		/// <summary>The modulo 10 check digit, weights 3 and 1 from the rightmost digit.</summary>
		protected internal override char[] GetCheckSumSymbols()
		{
			return enableCheckSum ? new char[] { PDFCode25Barcode.Modulo10(data) } : null;
		}

		/// <summary>Start, the digits with their check digit in pairs (a leading zero evens an odd count), stop.</summary>
		protected override string GetBarcodeSymbols()
		{
			char[] check = GetCheckSumSymbols();
			string digits = data + (check != null ? new string(check) : "");
			if (digits.Length % 2 == 1)
				digits = "0" + digits;
			StringBuilder sb = new StringBuilder();
			if (displayStartStopSymbols) sb.Append(startSymbol);
			for (int i = 0; i < digits.Length; i += 2)
				sb.Append(PairKey((digits[i] - '0') * 10 + digits[i + 1] - '0'));
			if (displayStartStopSymbols) sb.Append(stopSymbol);
			return sb.ToString();
		}
	}

	/// <summary>Code 39: 43 characters, each of nine elements three of which are wide, between '*' start and stop.</summary>
	public class PDFCode39Barcode : PDFUnidimensionalBarcode
	{
		private const string Characters = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%";

		// N = narrow, W = wide; bar, space, bar, ... of each character above, then '*'.
		private static readonly string[] Patterns = {
			"NNNWWNWNN", "WNNWNNNNW", "NNWWNNNNW", "WNWWNNNNN", "NNNWWNNNW", "WNNWWNNNN", "NNWWWNNNN", "NNNWNNWNW", "WNNWNNWNN", "NNWWNNWNN",
			"WNNNNWNNW", "NNWNNWNNW", "WNWNNWNNN", "NNNNWWNNW", "WNNNWWNNN", "NNWNWWNNN", "NNNNNWWNW", "WNNNNWWNN", "NNWNNWWNN", "NNNNWWWNN",
			"WNNNNNNWW", "NNWNNNNWW", "WNWNNNNWN", "NNNNWNNWW", "WNNNWNNWN", "NNWNWNNWN", "NNNNNNWWW", "WNNNNNWWN", "NNWNNNWWN", "NNNNWNWWN",
			"WWNNNNNNW", "NWWNNNNNW", "WWWNNNNNN", "NWNNWNNNW", "WWNNWNNNN", "NWWNWNNNN", "NWNNNNWNW", "WWNNNNWNN", "NWWNNNWNN", "NWNWNWNNN",
			"NWNWNNNWN", "NWNNNWNWN", "NNNWNWNWN", "NWNNWNWNN" };

		public PDFCode39Barcode() { }
		public PDFCode39Barcode(string data, double left, double top) : base(data, left, top) { }

		protected override void Initialize()
		{
			startSymbol = '*';
			stopSymbol = '*';
			allowedSymbols = Characters;
			wideToNarrowRatio = 3;
			intercharacterGapSize = 1;
			leftQuietZone = rightQuietZone = 10;
			for (int value = 0; value < Patterns.Length; value++)
			{
				char c = value < Characters.Length ? Characters[value] : '*';
				byte[] bars = new byte[9];
				for (int i = 0; i < 9; i++)
					bars[i] = (byte)(Patterns[value][i] == 'W' ? 2 : 1);
				barcodeSymbols[c] = new BarcodeSymbol(c, value, bars);
			}
		}

		/// <summary>The modulo 43 check character: the sum of the character values.</summary>
		protected internal override char[] GetCheckSumSymbols()
		{
			if (!enableCheckSum)
				return null;
			int sum = 0;
			foreach (char c in GetDataToEncode(data))
				sum += Characters.IndexOf(c);
			return new char[] { GetSymbolByValue(sum % 43) };
		}
	}
}
