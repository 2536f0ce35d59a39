/*
 * Builds and describes a Type0 PDF font for one of a fixed set of CJK faces. GetPDFFontObject
 * assembles a font dictionary with a single CIDFontType2 descendant and a font descriptor from the
 * parallel tables in CJKFontsData, and SetupMetrics then reads that descriptor back into
 * fontMetrics. Changing the face rebuilds both, while Bold and Italic rebuild only the dictionary,
 * because they just pick a differently suffixed font name. Text is written as hex strings of
 * two-byte UTF-16 codes, and line fitting and justification use fixed widths of 500 or 1000 units
 * per character.
 */
using System;
using System.Text;
using System.Globalization;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
	public class CJKFont : PDFFontBase
	{
		/// <summary>
		/// Its integer value picks the row of every per-face table in CJKFontsData, and together
		/// with Bold and Italic it picks the entry in faceNames.
		/// </summary>
		private CJKFontFace cjkFontFace;

		/// <summary>
		/// Face and size are stored before GetPDFFontObject runs, since it reads CJKFontFace, Bold
		/// and Italic; SetupMetrics must come after it because it parses the dictionary just built.
		/// </summary>
		public CJKFont(CJKFontFace cjkFontFace, double size)
		{
			this.cjkFontFace = cjkFontFace;
			this.Size = size;
			FontDictionaryObject = GetPDFFontObject();
			SetupMetrics();
		}

		/// <summary>
		/// The face goes straight into the field, so nothing is rebuilt yet. The Italic and Bold
		/// setters rebuild the dictionary only when the copied value is true, and the final
		/// GetPDFFontObject call covers the case where neither of them ran.
		/// </summary>
		public CJKFont(CJKFont font)
		{
			this.Size = font.Size;
			this.cjkFontFace = font.CJKFontFace;
			this.Italic = font.Italic;
			this.Bold = font.Bold;
			this.Underline = font.Underline;
			this.Strikethrough = font.Strikethrough;
			this.Overline = font.Overline;
			FontDictionaryObject = GetPDFFontObject();
			SetupMetrics();
		}

		/// <summary>
		/// Wraps an existing font dictionary, so only the metrics are parsed. cjkFontFace keeps its
		/// default, whose integer value is 0, so AbsoluteHeight reads row 0 of CJKFontsData.Data
		/// for such fonts.
		/// </summary>
		internal CJKFont(PDFCosObject fontDictionaryObject)
		{
			FontDictionaryObject = fontDictionaryObject;
			SetupMetrics();
		}

		/// <summary>
		/// Setting a different face replaces the dictionary and re-reads the metrics; assigning the
		/// current face does nothing.
		/// </summary>
		public CJKFontFace CJKFontFace
		{
			get { return this.cjkFontFace; }
			set
			{
				if (value != this.cjkFontFace)
				{
					this.cjkFontFace = value;
					FontDictionaryObject = GetPDFFontObject();
					SetupMetrics();
				}
			}
		}

		/// <summary>
		/// Only the dictionary is replaced, because the style changes just the ,Bold or ,Italic
		/// name variant that CalculateFaceStyle selects; fontMetrics keeps the values read at the
		/// last SetupMetrics call.
		/// </summary>
		public override bool Bold
		{
			get { return base.Bold; }
			set
			{
				if (value != Bold)
				{
					base.Bold = value;
					FontDictionaryObject = GetPDFFontObject();
				}
			}
		}

		public override bool Italic
		{
			get { return base.Italic; }
			set
			{
				if (value != Italic)
				{
					base.Italic = value;
					FontDictionaryObject = GetPDFFontObject();
				}
			}
		}

		/// <summary>
		/// Widths are in thousandths of the font size: codes below 256 count 500 and all others
		/// count 1000, which matches the /DW default of 1000. At size 12 'A' is 6 units wide and a
		/// character above 255 is 12.
		/// </summary>
		public override double GetCharWidth(char charCode)
		{
			if (charCode < 256)
			{
				return 500;
			}
			else
			{
				return 1000;
			}
		}

		/// <summary>
		/// faceStyle, from 0 to 31, indexes faceNames, while faceIndex selects the shared row of
		/// the eight-entry tables. For both to name the same face, the enum's integer value must
		/// equal the group position used in CalculateFaceStyle.
		/// </summary>
		private PDFCosObject GetPDFFontObject()
		{
			int faceStyle = CalculateFaceStyle();
			int faceIndex = (int) this.CJKFontFace;

			PDFDictionary styleDictionary = new PDFDictionary();
			// Column 3 of the styles row becomes the /Panose string inside the descriptor's /Style
			// dictionary.
			styleDictionary.SetString("/Panose", CJKFontsData.styles[faceIndex][3]);

			PDFCosObject fontDescriptorObject = new PDFCosObject();
			fontDescriptorObject.Dictionary.SetName("/Type", "/FontDescriptor");
			fontDescriptorObject.Dictionary.SetName("/FontName", CJKFontsData.faceNames[faceStyle]);
			fontDescriptorObject.Dictionary.SetInteger("/Flags", CJKFontsData.flags[faceIndex]);
			fontDescriptorObject.Dictionary.SetObject("/FontBBox", new CosSymbol(CJKFontsData.boundingBox[faceIndex]));
			// Columns 0 to 10 of the Data row map in order to the descriptor entries below;
			// SetupMetrics later reads back all of them except /ItalicAngle and /MissingWidth.
			fontDescriptorObject.Dictionary.SetNumber("/ItalicAngle", CJKFontsData.Data[faceIndex][0]);
			fontDescriptorObject.Dictionary.SetNumber("/Ascent", CJKFontsData.Data[faceIndex][1]);
			fontDescriptorObject.Dictionary.SetNumber("/Descent", CJKFontsData.Data[faceIndex][2]);
			fontDescriptorObject.Dictionary.SetNumber("/Leading", CJKFontsData.Data[faceIndex][3]);
			fontDescriptorObject.Dictionary.SetNumber("/CapHeight", CJKFontsData.Data[faceIndex][4]);
			fontDescriptorObject.Dictionary.SetNumber("/XHeight", CJKFontsData.Data[faceIndex][5]);
			fontDescriptorObject.Dictionary.SetNumber("/StemV", CJKFontsData.Data[faceIndex][6]);
			fontDescriptorObject.Dictionary.SetNumber("/StemH", CJKFontsData.Data[faceIndex][7]);
			fontDescriptorObject.Dictionary.SetNumber("/AvgWidth", CJKFontsData.Data[faceIndex][8]);
			fontDescriptorObject.Dictionary.SetNumber("/MaxWidth", CJKFontsData.Data[faceIndex][9]);
			fontDescriptorObject.Dictionary.SetNumber("/MissingWidth", CJKFontsData.Data[faceIndex][10]);
			fontDescriptorObject.Dictionary.SetDictionary("/Style", styleDictionary);

			// Registry, Ordering and Supplement come from columns 0 to 2 of the styles row and
			// have to agree with the CMap chosen as /Encoding.
			PDFDictionary cidSystemInfoDictionary = new PDFDictionary();
			cidSystemInfoDictionary.SetString("/Registry", CJKFontsData.styles[faceIndex][0]);
			cidSystemInfoDictionary.SetString("/Ordering", CJKFontsData.styles[faceIndex][1]);
			cidSystemInfoDictionary.SetObject("/Supplement", new CosSymbol(CJKFontsData.styles[faceIndex][2]));

			PDFCosObject descendantFontObject = new PDFCosObject();
			descendantFontObject.Dictionary.SetName("/Type", "/Font");
			descendantFontObject.Dictionary.SetName("/Subtype", "/CIDFontType2");
			descendantFontObject.Dictionary.SetName("/BaseFont", CJKFontsData.faceNames[faceStyle]);
			descendantFontObject.Dictionary.SetDictionary("/CIDSystemInfo", cidSystemInfoDictionary);
			descendantFontObject.Dictionary.SetCosObject("/FontDescriptor", fontDescriptorObject);
			// /W takes the per-face widths text from pdfData; codes it does not cover take the /DW
			// width of 1000.
			descendantFontObject.Dictionary.SetObject("/W", new CosSymbol(CJKFontsData.pdfData[faceIndex]));
			descendantFontObject.Dictionary.SetNumber("/DW", 1000.0);

			// The top-level Type0 font names a UCS-2 CMap from encodings, which is why
			// PrintCommands writes every character as two bytes.
			PDFCosObject cosObject = new PDFCosObject();
			cosObject.Dictionary.SetName("/Type", "/Font");
			cosObject.Dictionary.SetName("/Subtype", "/Type0");
			cosObject.Dictionary.SetName("/Encoding", CJKFontsData.encodings[faceIndex]);
			cosObject.Dictionary.SetName("/BaseFont", CJKFontsData.faceNames[faceStyle]);

			PDFArray fontObjectArray = new PDFArray();
			fontObjectArray.Add(descendantFontObject);
			cosObject.Dictionary.SetArray("/DescendantFonts", fontObjectArray);
			// ResourceName in PDFFontBase reads /ResName back to name the font resource; here it
			// reuses the face name.
			cosObject.Dictionary.SetName("/ResName", CJKFontsData.faceNames[faceStyle]);

			return cosObject;
		}

		/// <summary>
		/// Parses the dictionary rather than the tables, so the same code serves fonts built here
		/// and dictionaries passed to the internal constructor. It expects a /DescendantFonts array
		/// whose first entry holds a /FontDescriptor.
		/// </summary>
		private void SetupMetrics()
		{
			PDFArray descendantFonts = FontDictionaryObject.Dictionary.GetArray(
				"/DescendantFonts", (PDFArray) null);
			PDFDictionary descendantFont = descendantFonts.GetDictionary(0);

			PDFDictionary fontDescriptor = descendantFont.GetDictionary(
				"/FontDescriptor", (PDFDictionary) null);

			// Substring(1) drops the leading slash before PDFHelper.DecodeName sees the name.
			string name = GARSALIX.Components.PDF4NET.PDFHelper.DecodeName(fontDescriptor.GetString(
			                                       	"/FontName", "/").Substring(1));
			string boundingBox = fontDescriptor.GetString(
				"/FontBBox", "[0 0 0 0]");
			double ascent = fontDescriptor.GetNumber(
				"/Ascent", 0.0);
			double descent = fontDescriptor.GetNumber(
				"/Descent", 0.0);
			double leading = fontDescriptor.GetNumber(
				"/Leading", 0.0);
			double capHeight = fontDescriptor.GetNumber(
				"/CapHeight", 0.0);
			double xHeight = fontDescriptor.GetNumber(
				"/XHeight", 0.0);
			double stemV = fontDescriptor.GetNumber(
				"/StemV", 0.0);
			double stemH = fontDescriptor.GetNumber(
				"/StemH", 0.0);
			double avgWidth = fontDescriptor.GetNumber(
				"/AvgWidth", 0.0);
			double maxWidth = fontDescriptor.GetNumber(
				"/MaxWidth", 0.0);

			this.fontMetrics = new PDFFontMetrics(
				name, ascent, descent, leading, capHeight,
				xHeight, stemV, stemH, avgWidth, maxWidth,
				boundingBox);
		}

		/// <summary>
		/// Returns 4 × group + style offset, with offsets 0 for regular, 1 bold, 2 italic and 3
		/// bold italic, matching the order of faceNames. For example, HeiseiMinchoW3 in bold gives
		/// 4 + 1 = 5, which is /HeiseiMin-W3,Bold. The result stays -1 when the face is none of the
		/// eight listed values.
		/// </summary>
		private int CalculateFaceStyle()
		{
			int index = -1;

			if (this.CJKFontFace == CJKFontFace.HeiseiKakuGothicW5)
			{
				if (Bold && Italic)
					index = 3;
				else if (Bold)
					index = 1;
				else if (Italic)
					index = 2;
				else
					index = 0;
			}

			if (this.CJKFontFace == CJKFontFace.HeiseiMinchoW3)
			{
				if (Bold && Italic)
					index = 7;
				else if (Bold)
					index = 5;
				else if (Italic)
					index = 6;
				else
					index = 4;
			}

			if (this.CJKFontFace == CJKFontFace.HanyangSystemsGothicMedium)
			{
				if (Bold && Italic)
					index = 11;
				else if (Bold)
					index = 9;
				else if (Italic)
					index = 10;
				else
					index = 8;
			}

			if (this.CJKFontFace == CJKFontFace.HanyangSystemsShinMyeongJoMedium)
			{
				if (Bold && Italic)
					index = 15;
				else if (Bold)
					index = 13;
				else if (Italic)
					index = 14;
				else
					index = 12;
			}

			if (this.CJKFontFace == CJKFontFace.MonotypeHeiMedium)
			{
				if (Bold && Italic)
					index = 19;
				else if (Bold)
					index = 17;
				else if (Italic)
					index = 18;
				else
					index = 16;
			}

			if (this.CJKFontFace == CJKFontFace.MonotypeSungLight)
			{
				if (Bold && Italic)
					index = 23;
				else if (Bold)
					index = 21;
				else if (Italic)
					index = 22;
				else
					index = 20;
			}

			if (this.CJKFontFace == CJKFontFace.SinoTypeSongLight)
			{
				if (Bold && Italic)
					index = 27;
				else if (Bold)
					index = 25;
				else if (Italic)
					index = 26;
				else
					index = 24;
			}

			if (this.CJKFontFace == CJKFontFace.KozMinProVIRegular)
			{
				if (Bold && Italic)
					index = 31;
				else if (Bold)
					index = 29;
				else if (Italic)
					index = 30;
				else
					index = 28;
			}

			return index;
		}

		/// <summary>
		/// Scales the cap height to the size: column 4 of the Data row is /CapHeight in
		/// thousandths, so row 0 (718) at size 10 gives 7.18.
		/// </summary>
		internal override double AbsoluteHeight
		{
			get
			{
				int fontStyle = (int) this.cjkFontFace;
				return (this.Size*(CJKFontsData.Data[fontStyle][4])/1000);
			}
		}

		/// <summary>
		/// The full size is used as the line height, independent of ascent and descent.
		/// </summary>
		internal override double Height
		{
			get { return this.Size; }
		}

		/// <summary>
		/// Reported as unsupported because text is written as two-byte codes, and the PDF word
		/// spacing operator acts only on the single-byte code 32; PrintJustifiedCommands spreads
		/// the space with TJ offsets instead.
		/// </summary>
		internal override bool IsWordSpacingSupported
		{
			get { return false; }
		}

		/// <summary>
		/// Scans characters until a carriage return, or until the next character would push the
		/// width past the limit, then chooses where to cut. breakSpaceIndex remembers the last
		/// character that DetectLanguage reports as Western, Japanese or Korean, and lastSpaceIndex
		/// remembers the last space.
		/// </summary>
		protected internal override int GetFittedTextLength(string text, double width, PDFTextFormatOptions tfo)
		{
			int textLength = text.Length;
			int index = 0;
			int breakSpaceIndex = 0;
			int lastSpaceIndex = 0;
			int hardLine = -1;
			double charWidth;
			double lineWidth = 0;
			int lineLength = 0;
			char[] spaces = new char[] { ' ', '\r' };

			while (index < textLength)
			{
				Languages lang = GARSALIX.Components.PDF4NET.PDFHelper.DetectLanguage(
					text[index].ToString());

				if ((lang == Languages.WesternAnsi || lang == Languages.WesternUnicode) ||
				    (lang == Languages.Japanese) ||
				    (lang == Languages.Korean))
				{
					breakSpaceIndex = index;
				}

				if (text[index] == ' ')
				{
					lastSpaceIndex = index;
				}

				// A carriage return stops the scan at once and is counted in the returned length,
				// so ab\rcd gives 3 whatever the width.
				if (text[index] == '\r')
				{
					hardLine = index;
					break;
				}

				// Same units as MeasureString but without the bold italic extra: at size 10 a code
				// below 256 adds 5.
				charWidth = GetCharWidth(text[index])*Size/1000;

				if (lineWidth + charWidth > width)
				{
					break;
				}

				lineWidth += charWidth;
				index++;
			}

			// hardLine starts at -1, so this branch runs only after a carriage return was found.
			if (hardLine == index)
			{
				lineLength = hardLine + 1;
			}
			else if (((breakSpaceIndex == index) || (index == textLength)))
			{
				// Cuts just before the overflowing character when that character is itself a break
				// candidate, and returns the whole length when everything fits.
				lineLength = index;
			}
			else if (breakSpaceIndex == 0)
			{
				// No break candidate was seen after position 0, so the code falls back to the last
				// space. If there was none either, the line runs to the first space or carriage
				// return of the text, even past the width, or covers the whole text when there is
				// none.
				if (lastSpaceIndex == 0)
				{
					int nextSpaceIndex = text.IndexOfAny(spaces, lastSpaceIndex);
					if (nextSpaceIndex == -1)
					{
						lineLength = text.Length;
					}
					else
					{
						lineLength = nextSpaceIndex + 1;
					}
				}
				else
				{
					lineLength = lastSpaceIndex + 1;
				}
			}
			else
			{
				// Otherwise the line ends just after the last break candidate, so that character
				// stays on this line.
				lineLength = breakSpaceIndex + 1;
			}

			return lineLength;
		}

		/// <summary>
		/// Each UTF-16 char becomes four hex digits, high byte first, inside one PDF hex string, so
		/// "AB" gives &lt;00410042&gt;. Characters outside the basic plane arrive as two chars and
		/// are written as two codes.
		/// </summary>
		internal override byte[] PrintCommands(string text)
		{
			StringBuilder sb2;
			int number;

			sb2 = new StringBuilder("<");
			for (int i = 0; i < text.Length; i++)
			{
				number = (int) text[i];
				sb2.AppendFormat(CultureInfo.InvariantCulture,
				                 "{0:X02}{1:X02}", (number >> 8) & 0xFF, number & 0xFF);
			}
			sb2.Append(">");
			byte[] commandsBytes =
				Encoding.ASCII.GetBytes(sb2.ToString());

			return commandsBytes;
		}

		/// <summary>
		/// Spreads the leftover width over the spaces as TJ offsets of 1000 × (width − measured) /
		/// spaces / Size, negated so the gaps widen. At size 10, with width 100, measured width 90
		/// and 2 spaces, the offset is 500, and &gt;-500&lt; goes before each space code, splitting
		/// the hex string.
		/// </summary>
		internal override byte[] PrintJustifiedCommands(string text, double width)
		{
			byte[] commandsBytes = null;
			int countWhiteSpaces = 0;

			for (int i = 0; i < text.Length; i++)
			{
				if (text[i] == ' ')
				{
					countWhiteSpaces++;
				}
			}

			string adjText = "";
			// With no spaces there is nothing to spread, so the output equals what PrintCommands
			// writes.
			if (countWhiteSpaces > 0)
			{
				double scaledAdjustment = 1000*(width - MeasureString(text))/(countWhiteSpaces) /Size;
				adjText = String.Format(
					CultureInfo.InvariantCulture,
					">{0:0.######}<",
					-scaledAdjustment);
			}

			StringBuilder sb;
			int ix;

			sb = new StringBuilder("<");
			for (int i = 0; i < text.Length; i++)
			{
				if (text[i] == ' ')
				{
					sb.Append(adjText);
				}
				ix = (int) text[i];
				sb.AppendFormat(CultureInfo.InvariantCulture,
				                "{0:X02}{1:X02}", (ix >> 8) & 0xFF, ix & 0xFF);
			}
			sb.Append(">");

			commandsBytes = Encoding.ASCII.GetBytes(sb.ToString());

			return commandsBytes;
		}
	}
}
