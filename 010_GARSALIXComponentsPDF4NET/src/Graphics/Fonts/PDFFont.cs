/*
 * Represents the standard PDF fonts Helvetica, Times, Courier, Symbol and ZapfDingbats, plus Arial
 * and Verdana, by choosing one row of the PDFFontData tables from the face and the bold and italic
 * flags. The public constructors and the FontFace, Bold and Italic setters rebuild the font
 * dictionary whenever the style changes, and each rebuild also refreshes fontMetrics. Arial and
 * Verdana rows are written as TrueType fonts with their own widths and font descriptor, and the
 * rest as Type1 fonts named only by base font. Character widths and printed text both go through
 * code page 1252, matching the WinAnsiEncoding the dictionary declares.
 */
using System.Text;

using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Helpers;

namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
	/// <summary>
	/// 	<para>
	///  The PDFFont class uses the fonts Times Roman, Helvetica, Courier, Arial and Verdana, and also Symbol and Zapf-Dingbats.
	/// </para>	</summary>
	public class PDFFont : PDFFontBase
	{	
		#region internal and private fields
		
		private PDFFontFace fontFace;
		
		#endregion
		
		#region internal constructors

		/// <summary>
		/// Wraps an existing font dictionary and infers the face from the /BaseFont prefix, so
		/// "/Helvetica-BoldOblique" gives Helvetica, bold and italic, which is index 3. Bold and
		/// Italic are set on base so the overriding setters do not replace the loaded dictionary.
		/// </summary>
		internal PDFFont(PDFCosObject fontDictionaryObject)
		{
			FontDictionaryObject = fontDictionaryObject;

            string baseFont = fontDictionaryObject.Dictionary.GetString("/BaseFont", null);

			if (baseFont.StartsWith("/Helvetica"))
				fontFace = PDFFontFace.Helvetica;
			if (baseFont.StartsWith("/Times"))
				fontFace = PDFFontFace.TimesRoman;
			if (baseFont.StartsWith("/Courier"))
				fontFace = PDFFontFace.Courier;
			if (baseFont.StartsWith("/ZapfDingbats"))
				fontFace = PDFFontFace.ZapfDingbats;
			if (baseFont.StartsWith("/Symbol"))
				fontFace = PDFFontFace.Symbol;

			if (baseFont.IndexOf("Bold") != -1)
				base.Bold = true;

			if (baseFont.IndexOf("Oblique") != -1 || baseFont.IndexOf("Italic") != -1)
				base.Italic = true;

			// Runs after the face and flags are set, because the metrics row depends on
			// GetFontIndex.
			InitializeMetrics();
        }

		#endregion

		#region public constructors

		/// <summary>
		/// The constructor of the PDFFont class. 
		/// </summary>
		public PDFFont() : this(PDFFontFace.Helvetica, 10)
		{
		}

		/// <summary>
		/// The constructor of the PDFFont class. 
		/// <param name="fontFace">The font face value to be used for this font creation.</param>
		/// <param name="size">The size to be used for this font creation.</param>
		/// </summary>
		public PDFFont(PDFFontFace fontFace, double size) 
		{
			Size = size;

			this.fontFace = fontFace;

			// These setters change nothing when the value is already false, so the dictionary is
			// built once, below, after Size and fontFace are in place.
			Italic = false;
			Bold = false;
			Underline = false;
			Strikethrough = false;
			Overline = false;

			FontDictionaryObject = InitializeFontCosObject();
		}

		/// <summary>
		/// The constructor of the PDFFont class. 
		/// </summary>
		/// <param name="font">The PDFFont instance from which the current instance will be initialized.</param>
		public PDFFont(PDFFont font) 
		{
			// Builds a new dictionary rather than sharing the source font's; setters that change a
			// value may rebuild on the way, and the last rebuild covers the final state.
			Size = font.Size;
			fontFace = font.FontFace;			
			Italic = font.Italic;
			Bold = font.Bold;
			Underline= font.Underline;
			Strikethrough = font.Strikethrough;
			Overline = font.Overline;

			FontDictionaryObject = InitializeFontCosObject();
		}

		#endregion

		#region public properties

		/// <summary>
		/// 	<para>
		/// Font face property.
		/// </para>	</summary>
		/// <value>
		/// 	<para>
		/// It can be one of the values of the enumeration PDFFontFace: Courier, Helvetica, TimesRoman, Arial, Verdana, Symbol or ZapfDingbats.
		/// </para><para>
		/// The default value is PDFFontFace.Helvetica 
		/// </para>	</value>
		public PDFFontFace FontFace
		{
			get	{ return fontFace; }
			set 
			{
				// An unchanged face skips the rebuild.
				if (fontFace != value)
				{
					fontFace = value;		
			
					FontDictionaryObject = InitializeFontCosObject();
				}
			}
		}
		
		/// <summary>
		/// Gets or sets whether font is Bold.
		/// </summary>
		public override bool Bold 
		{
			get
			{
				return base.Bold;
			}
			set 
			{ 
				if (value != base.Bold)
				{
					// Base is updated first because InitializeFontCosObject reads Bold through
					// GetFontIndex.
					base.Bold = value;

					FontDictionaryObject = InitializeFontCosObject();
				}
			} 
		}

		/// <summary>
		/// Gets or sets whether font is Italic.
		/// </summary>
		public override bool Italic 
		{
			get
			{
				return base.Italic;
			}
			set 
			{ 
				if (value != base.Italic)
				{
					base.Italic = value;

					FontDictionaryObject = InitializeFontCosObject();
				}
			} 
		}

		#endregion
				
		#region public methods

		/// <summary>
		/// This method doesn't support kerning.
		/// </summary>
		public override double GetCharWidth(char charCode)
		{
			int i = GetFontIndex();

			// Maps the character to its single code page 1252 byte, so the width row is always
			// indexed 0 to 255.
			byte[] ch = Encoding.GetEncoding(1252).GetBytes(new char[]{charCode});

			return PDFFontData.widths[i][(int)ch[0]]; 	
		}

		#endregion
				
		#region internal properties

		internal override double AbsoluteHeight
		{
			get
			{
				int i = GetFontIndex();
			
				// Table heights are per 1000 units of size; for Size 10 and a height of 718 this
				// gives 7.18.
				return Size * PDFFontData.maxHeights[i] / 1000;
			}
		}

		internal override double Height
		{
			get
			{
				return Size;
			}
		}

		internal override bool IsWordSpacingSupported
		{
			get
			{
				return true;
			}
		}

		#endregion
		
		#region private methods

		/// <summary>
		/// Each family takes four rows in the order regular, bold, italic, bold-italic, starting at
		/// 0 for Helvetica, 4 for Times, 8 for Courier, 12 for Arial and 16 for Verdana; Symbol and
		/// ZapfDingbats ignore style. Courier bold gives 8 + 1 = 9.
		/// </summary>
		private int GetFontIndex()
		{
			int r = -1;

			if (fontFace == PDFFontFace.Helvetica)
			{
				if (Bold == true && Italic == true)
					r = 3;
				else if (Bold == true)
					r = 1;
				else if (Italic == true)
					r = 2;
				else
					r = 0;				
			}
			if (fontFace == PDFFontFace.TimesRoman)
			{
				if (Bold == true && Italic == true)
					r = 7;
				else if (Bold == true)
					r = 5;
				else if (Italic == true)
					r = 6;
				else
					r = 4;
			}
			if (fontFace == PDFFontFace.Courier)
			{
				if (Bold == true && Italic == true)
					r = 11;
				else if (Bold == true)
					r = 9;
				else if (Italic == true)
					r = 10;
				else
					r = 8;
			}

			if (fontFace == PDFFontFace.Arial)
			{
				if (Bold == true && Italic == true)
					r = 15;
				else if (Bold == true)
					r = 13;
				else if (Italic == true)
					r = 14;
				else
					r = 12;
			}

			if (fontFace == PDFFontFace.Verdana)
			{
				if (Bold == true && Italic == true)
					r = 19;
				else if (Bold == true)
					r = 17;
				else if (Italic == true)
					r = 18;
				else
					r = 16;
			}

			if (fontFace == PDFFontFace.Symbol)
				r = 20;
			if (fontFace == PDFFontFace.ZapfDingbats)
				r = 21;

			return r;
		}

		private PDFCosObject InitializeFontCosObject()
		{
			int i = GetFontIndex();

			PDFCosObject fontDict = new PDFCosObject();;

			fontDict.Dictionary.SetName("/Type", "/Font");

			// Rows 12 to 19 are Arial and Verdana, which carry explicit widths and a font
			// descriptor.
			if (i >= 12 && i < 20)
			{
				PDFCosObject fontDescriptor = new PDFCosObject();


				fontDescriptor.Dictionary.SetName("/Type", "/FontDescriptor");
				fontDescriptor.Dictionary.SetName("/FontName", PDFFontData.names[i]);
				fontDescriptor.Dictionary.SetNumber("/CapHeight", PDFFontData.maxHeights[i]);
				fontDescriptor.Dictionary.SetNumber("/Ascent", PDFFontData.ascents[i]);
				fontDescriptor.Dictionary.SetNumber("/Descent", PDFFontData.descents[i]);
				fontDescriptor.Dictionary.SetInteger("/Leading", 0);
				fontDescriptor.Dictionary.SetNumber("/StemV", PDFFontData.stemVs[i]);
				fontDescriptor.Dictionary.SetInteger("/ItalicAngle", 0);
				fontDescriptor.Dictionary.SetObject("/FontBBox", new CosSymbol(PDFFontData.bBoxes[i]));
				fontDescriptor.Dictionary.SetInteger("/Flags", 32);

				fontDict.Dictionary.SetName("/Subtype", "/TrueType");
				fontDict.Dictionary.SetInteger("/FirstChar", 0);
				fontDict.Dictionary.SetInteger("/LastChar", 255);

				// One width per code from 0 to 255, matching /FirstChar and /LastChar.
				fontDict.Dictionary["/Widths"] = new PDFArray(PDFFontData.widths[i]);
				fontDict.Dictionary.SetCosObject("/FontDescriptor", fontDescriptor);
			}
			else
				fontDict.Dictionary.SetName("/Subtype", "/Type1");

			
			// Symbol and ZapfDingbats, rows 20 and 21, get no /Encoding entry.
			if (i < 20)
			{
				fontDict.Dictionary.SetName("/Encoding", "/WinAnsiEncoding");
			}

			fontDict.Dictionary.SetName("/BaseFont", PDFFontData.names[i]);

			fontDict.Dictionary.SetName("/ResName", PDFFontData.names[i]);
            // Refreshing metrics here keeps them in step with every dictionary rebuild.
            InitializeMetrics();

			return fontDict;
		}
		
		internal override byte[] PrintCommands(string text)
		{
			// Wraps the text in parentheses as a PDF literal string and encodes it in code page
			// 1252 to match the declared WinAnsiEncoding.
			text = "(" + ReplaceSpecialChars(text) + ")";
            Encoding enc = System.Text.Encoding.GetEncoding(1252);
			return enc.GetBytes(text);
		}

		#endregion

        #region Font Metrics support

        private void InitializeMetrics()
        {
            int i = GetFontIndex();
            
            // Drops the leading slash of the stored PDF name.
            string name = PDFFontData.names[i].Substring(1);
            string bBox = PDFFontData.bBoxes[i];
            double ascent = PDFFontData.ascents[i];
            double descent = PDFFontData.descents[i];
            // Leading, stem widths and the maximum width are not held in PDFFontData and are
            // passed as zero.
            double leading = 0;
            double capHeight = PDFFontData.maxHeights[i];
            double xHeight = PDFFontData.fontHeights[i];
            double stemV = 0;
            double stemH = 0;
            double avgWidth = PDFFontData.Widths[i];
            double maxWidth = 0;

            fontMetrics = new PDFFontMetrics(name, ascent, descent, leading, capHeight, xHeight, stemV, stemH, avgWidth, maxWidth, bBox);
        }

        #endregion
    }
}
