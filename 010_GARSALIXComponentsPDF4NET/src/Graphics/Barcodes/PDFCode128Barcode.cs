using System.Text;
using BarcodeSymbol = GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common.BarcodeSymbol;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	///  Represents the CODE128 barcode.
	/// </summary>
	public class PDFCode128Barcode : PDFUnidimensionalBarcode
	{
		/// <summary>
		///  If <b>true</b> the checksum symbol is placed at its own key in the mixed symbol table,
		///  if <b>false</b> the checksum symbol is looked up by its value.
		/// </summary>
		protected bool isMixedBarcode;

		/// <summary>
		///  Offset between the checksum value and its key in the symbol table.
		/// </summary>
		private int checksumKeyOffset;

		/// <summary>
		///  Initializes a new instance of <see cref="PDFCode128Barcode"/>.
		/// </summary>
		public PDFCode128Barcode()
		{
			leftQuietZone = rightQuietZone = 10;

			isMixedBarcode = true;
		}

		/// <summary>
		///  Initializes a new instance of <see cref="PDFCode128Barcode"/>.
		/// </summary>
		/// <param name="data">The barcode data.</param>
		/// <param name="left">The <c>x</c> coordinate.</param>
		/// <param name="top">The <c>y</c> coordinate.</param>
		public PDFCode128Barcode(string data, double left, double top) : this()
		{
			Data = data;
			this.left = left;
			this.top = top;
		}

		/// <summary>
		///  Initializes a new instance of <see cref="PDFCode128Barcode"/>.
		/// </summary>
		/// <param name="data">The barcode data.</param>
		public PDFCode128Barcode(string data) : this(data, 0, 0)
		{
		}

		/// <summary>
		///  Initializes the barcode.
		/// </summary>
		protected override void Initialize()
		{
			// This is replaced when GetDataToEncode runs, which sets stopSymbol from the set A
			// barcode.
			stopSymbol = 'ÿ';

			allowedSymbols = "\x0\x1\x2\x3\x4\x5\x6\x7\x8\x9\xa\xb\xc\xd\xe\xf\x10\x11\x12\x13\x14" +
							 "\x15\x16\x17\x18\x19\x1a\x1b\x1c\x1d\x1e\x1f !\"#$%&'()*+,-./0123" +
							 "456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\\]^_`abcdefghijklmnopq" +
							 "rstuvwxyz{|}~\x7f" + "ðñòóô";
			intercharacterGapSize = 0.00;
			enableCheckSum = true;
			displayCheckSum = false;
		}

		/// <summary>
		///  Gets checksum symbols to add to the barcode.
		/// </summary>
		/// <returns>Checksum symbols.</returns>
		protected internal override char[] GetCheckSumSymbols()
		{
			if (enableCheckSum)
			{
				// GetDataToEncode is run again here because it clears and rebuilds barcodeSymbols
				// and sets startSymbol and checksumKeyOffset, all of which the loop below reads.
				var dataToEncode = GetDataToEncode(data);
				var symbol = (BarcodeSymbol) barcodeSymbols[startSymbol];

				var checksum = symbol.CheckValue;

				for (var i = 0; i < dataToEncode.Length; i++)
				{
					symbol = (BarcodeSymbol) barcodeSymbols[dataToEncode[i]];

					// Keys with no entry in the table add nothing to the sum.
					if (symbol != null)
					{
						// Each data symbol is weighted by its 1-based position after the start
						// symbol. For example, a start value of 105 followed by values 12 and 34
						// gives 105 + 12*1 + 34*2 = 185, and 185 % 103 = 82.
						checksum += symbol.CheckValue*(i + 1);
					}
				}

				checksum %= 103;

				var retValue = '\0';

				if (isMixedBarcode)
				{
					// For mixed barcodes the checksum symbol lives at the key that GetDataToEncode
					// chose, which may be shifted by multiples of 256 away from the checksum
					// value. A plain value lookup would miss that entry.
					retValue = (char) (checksum + checksumKeyOffset);
				}
				else
				{
					retValue = GetSymbolByValue(checksum);
				}

				return new[] {retValue};
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		///  Gets the data value that will be actually encoded.
		/// </summary>
		/// <param name="originalData">The original data value.</param>
		/// <returns>The <paramref name="originalData"/> parameter encoded.</returns>
		protected override string GetDataToEncode(string originalData)
		{
			var dataChecksum = 0;

			BarcodeSymbol symbol = null;

			var barcodeA = new PDFCode128ABarcode();
			var barcodeB = new PDFCode128BBarcode();
			var barcodeC = new PDFCode128CBarcode();

			// Clean
			barcodeSymbols.Clear();

			// This branch returns no data. The table then holds only the set A start and stop
			// symbols and the '\0' symbol.
			if (PDFHelper.IsNullOrEmpty(originalData))
			{
				startSymbol = barcodeA.StartSymbol;

				barcodeSymbols[barcodeA.StartSymbol] = barcodeA.BarcodeSymbols[barcodeA.StartSymbol];

				stopSymbol = barcodeA.StopSymbol;

				barcodeSymbols[barcodeA.StopSymbol] = barcodeA.BarcodeSymbols[barcodeA.StopSymbol];

				barcodeSymbols['\0'] = barcodeA.BarcodeSymbols['\0'];

				return "";
			}
			else
			{
				// Single-character data is handled separately, because the multi-character path
				// below reads originalData[1] on its first pass. Here the one character is stored
				// at its own key, and the checksum symbol is stored at the key that
				// GetSymbolByValue gives back.
				if (originalData.Length == 1)
				{
					if (barcodeA.AllowedSymbols.IndexOf(originalData[0]) != -1)
					{
						dataChecksum = 103;

						startSymbol = barcodeA.StartSymbol;

						barcodeSymbols[barcodeA.StartSymbol] = barcodeA.BarcodeSymbols[barcodeA.StartSymbol];

						stopSymbol = barcodeA.StopSymbol;

						barcodeSymbols[barcodeA.StopSymbol] = barcodeA.BarcodeSymbols[barcodeA.StopSymbol];

						barcodeSymbols[originalData[0]] = barcodeA.BarcodeSymbols[originalData[0]];

						symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols[originalData[0]];

						// With one data character the weight is 1. The running value starts at the
						// set A start value 103, so the checksum is (103 + value) % 103.
						dataChecksum = (dataChecksum + symbol.CheckValue)%103;

						var code = barcodeA.GetSymbolByValue(dataChecksum);
						checksumKeyOffset = code - dataChecksum;

						barcodeSymbols[code] = barcodeA.BarcodeSymbols[code];

						return originalData;
					}
					else
					{
						dataChecksum = 104;

						startSymbol = barcodeB.StartSymbol;

						barcodeSymbols[barcodeB.StartSymbol] = barcodeB.BarcodeSymbols[barcodeB.StartSymbol];

						stopSymbol = barcodeB.StopSymbol;

						barcodeSymbols[barcodeB.StopSymbol] = barcodeB.BarcodeSymbols[barcodeB.StopSymbol];

						barcodeSymbols[originalData[0]] = barcodeB.BarcodeSymbols[originalData[0]];

						symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols[originalData[0]];

						dataChecksum = (dataChecksum + symbol.CheckValue)%103;
						var code = barcodeB.GetSymbolByValue(dataChecksum);
						checksumKeyOffset = code - dataChecksum;

						barcodeSymbols[code] = barcodeB.BarcodeSymbols[code];

						return originalData;
					}
				}

				var currentMode = ""; // A, B, or C
				var dataIndex = 0; // Current position in the string.

				var encodedData = new StringBuilder();

				var dataChecksumMultiplier = 1;

				while (dataIndex < originalData.Length)
				{
					// On the first pass the start code set is chosen from the first two
					// characters, tested in the order C, B, A. The order matters: digits are also
					// in sets A and B, so C must be tested first.
					if (dataIndex == 0)
					{
						//  
						// When the very first symbol of the barcode contains 2 or more consecutive 
						// numerical characters, the barcode is encoded in Code set C and the unit characters 
						// actually encoded are converted into numbers with a single set C number.
						// 
						if ((char.IsDigit(originalData[0]) && char.IsDigit(originalData[1])))
						{
							currentMode = "C";

							dataChecksum = 105;
							startSymbol = barcodeC.StartSymbol;
							barcodeSymbols[barcodeC.StartSymbol] = barcodeC.BarcodeSymbols[barcodeC.StartSymbol];

							// Turns a two-digit pair into a single set C key from 0 to 99. For
							// example, "42" becomes key 42.
							var codeKey = (char) ((originalData[0] - '0')*10 + (originalData[1] - '0'));
							var code = GetUnusedSymbolKey(codeKey);

							barcodeSymbols[code] = barcodeC.BarcodeSymbols[codeKey];

							encodedData.Append(code);

							dataIndex += 2;

							symbol = (BarcodeSymbol) barcodeC.BarcodeSymbols[codeKey];

							// dataChecksum is a running copy of the weighted sum. It is reduced
							// modulo 103 only at the end to pick the checksum symbol.
							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}

						//  
						// When the very first symbol of the barcode contains consecutive letters 
						// of 2 or more length, the barcode is encoded in Code set B and the unit characters 
						// actually encoded are converted into numbers with a single set B number.
						// 
						if (barcodeB.AllowedSymbols.IndexOf(originalData[0]) != -1 &&
							barcodeB.AllowedSymbols.IndexOf(originalData[1]) != -1)
						{
							currentMode = "B";

							dataChecksum = 104;
							startSymbol = barcodeB.StartSymbol;
							barcodeSymbols[barcodeB.StartSymbol] = barcodeB.BarcodeSymbols[barcodeB.StartSymbol];

							//
							// Adding data
							// 
							var code = GetUnusedSymbolKey(originalData[0]);

							barcodeSymbols[code] = barcodeB.BarcodeSymbols[originalData[0]];

							encodedData.Append(code);

							code = GetUnusedSymbolKey(originalData[1]);

							barcodeSymbols[code] = barcodeB.BarcodeSymbols[originalData[1]];

							encodedData.Append(code);

							dataIndex += 2;

							symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols[originalData[0]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols[originalData[1]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}

						// 
						// When the very first symbol of the barcode contains consecutive letters 
						// of 2 or more length, the barcode is encoded in Code set A and the unit characters 
						// actually encoded are converted into numbers with a single set A number.
						// 

						if (barcodeA.AllowedSymbols.IndexOf(originalData[0]) != -1 &&
							barcodeA.AllowedSymbols.IndexOf(originalData[1]) != -1)
						{
							currentMode = "A";

							dataChecksum = 103;

							startSymbol = barcodeA.StartSymbol;

							barcodeSymbols[barcodeA.StartSymbol] = barcodeA.BarcodeSymbols[barcodeA.StartSymbol];

							//
							// Adding data
							//
							var code = GetUnusedSymbolKey(originalData[0]);

							barcodeSymbols[code] = barcodeA.BarcodeSymbols[originalData[0]];

							encodedData.Append(code);

							code = GetUnusedSymbolKey(originalData[1]);

							barcodeSymbols[code] = barcodeA.BarcodeSymbols[originalData[1]];

							encodedData.Append(code);

							dataIndex += 2;

							symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols[originalData[0]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols[originalData[1]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}

						// 
						// Otherwise the very first symbol is encoded in code set B when that set holds it,
						// or in code set A when it does not.
						// 
						if (barcodeB.AllowedSymbols.IndexOf(originalData[0]) != -1)
						{
							currentMode = "B";

							dataChecksum = 104;

							startSymbol = barcodeB.StartSymbol;

							barcodeSymbols[barcodeB.StartSymbol] = barcodeB.BarcodeSymbols[barcodeB.StartSymbol];

							var code = GetUnusedSymbolKey(originalData[0]);

							barcodeSymbols[code] = barcodeB.BarcodeSymbols[originalData[0]];

							encodedData.Append(code);

							dataIndex++;

							symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols[originalData[0]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}
						else
						{
							currentMode = "A";

							dataChecksum = 103;

							startSymbol = barcodeA.StartSymbol;

							barcodeSymbols[barcodeA.StartSymbol] = barcodeA.BarcodeSymbols[barcodeA.StartSymbol];

							var code = GetUnusedSymbolKey(originalData[0]);

							barcodeSymbols[code] = barcodeA.BarcodeSymbols[originalData[0]];

							encodedData.Append(code);

							dataIndex++;

							symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols[originalData[0]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}
					}

					// The mode blocks are separate if statements, not else-if, so a switch made in
					// one block can fall through to the new mode's block in the same pass. A path
					// that ends in continue restarts the loop without consuming a data character.
					if (currentMode == "A")
					{
						// Check the number of consecutive numbers, if at the time when 4 or more consecutive, change to set C.
						var numberCount = 0;

						for (; (dataIndex + numberCount) < originalData.Length; numberCount++)
						{
							if (!char.IsDigit(originalData[dataIndex + numberCount]))
							{
								break;
							}
						}

						// A run of at least four digits is needed before switching from A to set
						// C.
						if (numberCount >= 4)
						{
							currentMode = "C";

							// This key marks the switch to code set C. It is added to the table
							// from the current set's symbols, and no data character is consumed
							// here.
							encodedData.Append('ü');

							barcodeSymbols['ü'] = barcodeA.BarcodeSymbols['ü'];

							symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols['ü'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}

						// 
						// If you include a character for which set A assignment is specified, you allow that character to remain in set A.
						// 
						if (barcodeA.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1)
						{
							var code = GetUnusedSymbolKey(originalData[dataIndex]);
							encodedData.Append(code);
							barcodeSymbols[code] = barcodeA.BarcodeSymbols[originalData[dataIndex]];

							symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols[originalData[dataIndex]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							dataIndex++;
						}
						// 
						// If a character that cannot exist in set A with set B specification appears continuously (2 characters or more), the set is entered in subset B until it finishes continuously.
						// 
						else if (barcodeB.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1)
						{
							// Set B is entered only when the next character also fits set B. A
							// single such character instead gets a shift symbol followed by that
							// character taken from set B, and the mode stays A.
							if ((dataIndex + 1) < originalData.Length &&
								barcodeB.AllowedSymbols.IndexOf(originalData[dataIndex + 1]) != -1)
							{
								currentMode = "B";

								encodedData.Append('û');

								barcodeSymbols['û'] = barcodeA.BarcodeSymbols['û'];

								symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols['û'];

								dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

								dataChecksumMultiplier++;

								//
								// restart loop
								// 
								continue;
							}

							// 
							// If a single isolated character for which set B assignment is specified appears, shift SHIFT places once and insert that character before going back to representation in set A
							//	
							encodedData.Append('ô');

							barcodeSymbols['ô'] = barcodeA.BarcodeSymbols['ô'];

							symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols['ô'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							var code = GetUnusedSymbolKey(originalData[dataIndex]);
							encodedData.Append(code);
							barcodeSymbols[code] = barcodeB.BarcodeSymbols[originalData[dataIndex]];

							symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols[originalData[dataIndex]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							dataIndex++;
						}
					}

					if (currentMode == "B")
					{
						var numberCount = 0;

						for (; (dataIndex + numberCount) < originalData.Length; numberCount++)
						{
							if (!char.IsDigit(originalData[dataIndex + numberCount]))
							{
								break;
							}
						}

						// Set B uses the same rule as set A: a run of four or more digits moves to
						// set C.
						if (numberCount >= 4)
						{
							currentMode = "C";

							encodedData.Append('ü');

							barcodeSymbols['ü'] = barcodeB.BarcodeSymbols['ü'];

							symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols['ü'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}

						if (barcodeB.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1)
						{
							var code = GetUnusedSymbolKey(originalData[dataIndex]);
							encodedData.Append(code);
							barcodeSymbols[code] = barcodeB.BarcodeSymbols[originalData[dataIndex]];

							symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols[originalData[dataIndex]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							dataIndex++;
						}
						else if (barcodeA.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1)
						{
							// This mirrors the A-to-B logic. Two characters that fit set A switch
							// to A, and a single one is shifted.
							if ((dataIndex + 1) < originalData.Length &&
								barcodeA.AllowedSymbols.IndexOf(originalData[dataIndex + 1]) != -1)
							{
								currentMode = "A";

								encodedData.Append('ú');

								barcodeSymbols['ú'] = barcodeB.BarcodeSymbols['ú'];

								symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols['ú'];

								dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

								dataChecksumMultiplier++;

								continue;
							}

							encodedData.Append('ô');

							barcodeSymbols['ô'] = barcodeB.BarcodeSymbols['ô'];

							var code = GetUnusedSymbolKey(originalData[dataIndex]);
							encodedData.Append(code);
							barcodeSymbols[code] = barcodeA.BarcodeSymbols[originalData[dataIndex]];

							symbol = (BarcodeSymbol) barcodeB.BarcodeSymbols['ô'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							symbol = (BarcodeSymbol) barcodeA.BarcodeSymbols[originalData[dataIndex]];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							dataIndex++;
						}
					}

					if (currentMode == "C")
					{
						// In set C only whole digit pairs are encoded. An odd trailing digit or a
						// non-digit leaves set C through one of the branches below, and the
						// character is then encoded on the next pass in the new mode.
						if ((dataIndex + 1) < originalData.Length && char.IsDigit(originalData[dataIndex]) &&
							char.IsDigit(originalData[dataIndex + 1]))
						{
							var codeKey = (char) ((originalData[dataIndex] - '0')*10 + (originalData[dataIndex + 1] - '0'));

							var code = GetUnusedSymbolKey(codeKey);

							barcodeSymbols[code] = barcodeC.BarcodeSymbols[codeKey];

							encodedData.Append(code);

							dataIndex += 2;

							symbol = (BarcodeSymbol) barcodeC.BarcodeSymbols[codeKey];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}
						else if ((dataIndex + 1) < originalData.Length &&
								 barcodeB.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1 &&
								 barcodeB.AllowedSymbols.IndexOf(originalData[dataIndex + 1]) != -1)
						{
							currentMode = "B";

							encodedData.Append('û');

							barcodeSymbols['û'] = barcodeC.BarcodeSymbols['û'];

							symbol = (BarcodeSymbol) barcodeC.BarcodeSymbols['û'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}
						else if ((dataIndex + 1) < originalData.Length &&
								 barcodeA.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1 &&
								 barcodeA.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1)
						{
							currentMode = "A";

							encodedData.Append('ú');

							barcodeSymbols['ú'] = barcodeC.BarcodeSymbols['ú'];

							symbol = (BarcodeSymbol) barcodeC.BarcodeSymbols['ú'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;

							continue;
						}
						else if (barcodeB.AllowedSymbols.IndexOf(originalData[dataIndex]) != -1)
						{
							currentMode = "B";

							encodedData.Append('û');

							barcodeSymbols['û'] = barcodeC.BarcodeSymbols['û'];

							symbol = (BarcodeSymbol) barcodeC.BarcodeSymbols['û'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;
						}
						else
						{
							currentMode = "A";

							encodedData.Append('ú');

							barcodeSymbols['ú'] = barcodeC.BarcodeSymbols['ú'];

							symbol = (BarcodeSymbol) barcodeC.BarcodeSymbols['ú'];

							dataChecksum += symbol.CheckValue*dataChecksumMultiplier;

							dataChecksumMultiplier++;
						}
					}
				}


				// At this point the checksum symbol and the stop symbol are added to the table.
				// The stop symbol is always taken from set A, whatever mode the data ends in.
				dataChecksum %= 103;

				var code2 = barcodeA.GetSymbolByValue(dataChecksum);

				// The checksum symbol gets its own free key, so it never overwrites a data symbol
				// stored under the same base key.
				var key = GetUnusedSymbolKey((char) dataChecksum);

				// Records how far the free key landed from the checksum value, so
				// GetCheckSumSymbols can rebuild this key as checksum plus offset. If the value's
				// own key was free the offset is 0, and if one other symbol used it the offset is
				// 256.
				checksumKeyOffset = key - dataChecksum;

				barcodeSymbols[key] = barcodeA.BarcodeSymbols[code2];

				stopSymbol = barcodeA.StopSymbol;

				barcodeSymbols[barcodeA.StopSymbol] = barcodeA.BarcodeSymbols[barcodeA.StopSymbol];

				return encodedData.ToString();
			}
		}

		/// <summary>
		/// Returns a key free in barcodeSymbols, starting at the given char and adding 256 until
		/// the slot is empty. Repeated data characters or digit pairs that map to the same base key
		/// then get distinct keys, each holding its own symbol. For example, a second use of key 5
		/// becomes key 261 and a third becomes 517.
		/// </summary>
		private char GetUnusedSymbolKey(char index)
		{
			while (barcodeSymbols[index] != null)
			{
				index += (char) 256;
			}

			return index;
		}
	}
}
