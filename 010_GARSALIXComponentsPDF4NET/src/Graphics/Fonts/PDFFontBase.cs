/*
 * Supplies the state and default text logic shared by the concrete fonts: size, style flags, the
 * font dictionary, parsed metrics and a random label. MeasureString sums GetCharWidth in
 * thousandths of the size, and the default GetFittedTextLength and PrintJustifiedCommands build on
 * it to split lines word by word and to write justified literal strings with TJ offsets.
 * Subclasses supply the character widths, heights and print commands, and they may replace the
 * fitting and justification.
 */
using System;
using System.Globalization;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
	public abstract class PDFFontBase
	{
		// The label which represents the font in PDF document.
		protected string label;

		/// <summary>
		/// Filled in by subclasses; Metrics returns it as is, so it stays null until they set it.
		/// </summary>
		protected PDFFontMetrics fontMetrics;

		// Font dictionary.
		private PDFCosObject fontDictionaryObject;

		private Double size;

		private bool bold;

		private bool italic;

		private bool underline;

		private bool strikethrough;

		private bool overline;

		/// <summary>
		/// Builds a label made of a slash, six random capital letters and a plus sign, such as
		/// /QWERTY+. The seed mixes the tick count with the GUID bytes weighted from 2^15 down to
		/// 2^0, so fonts created in the same tick are unlikely to share a seed.
		/// </summary>
		internal PDFFontBase()
		{
			byte[] guidBytes = Guid.NewGuid().ToByteArray();

			int randomValue = 0;
			for (int i = 0; i < guidBytes.Length; i++)
			{
				randomValue += guidBytes[i] * (1 << (15 - i));
			}

			Random rand = new Random(Environment.TickCount + randomValue);
			// Next(26) + 65 spans 65 to 90, the ASCII codes of A to Z.
			int p1 = rand.Next(26) + 65;
			int p2 = rand.Next(26) + 65;
			int p3 = rand.Next(26) + 65;
			int p4 = rand.Next(26) + 65;
			int p5 = rand.Next(26) + 65;
			int p6 = rand.Next(26) + 65;

			this.label = string.Format(CultureInfo.InvariantCulture,
			                           "/{0}{1}{2}{3}{4}{5}+",
			                           (char) p1,
			                           (char) p2,
			                           (char) p3,
			                           (char) p4,
			                           (char) p5,
			                           (char) p6);
		}

		public PDFFontMetrics Metrics
		{
			get { return this.fontMetrics; }
		}

		internal PDFCosObject FontDictionaryObject
		{
			get { return this.fontDictionaryObject; }
			set { this.fontDictionaryObject = value; }
		}

		internal string ResourceName
		{
			get { return this.fontDictionaryObject.Dictionary.GetString("/ResName", ""); }
		}

		/// <summary>
		/// Drops everything up to the first plus sign and puts the slash back, so
		/// /ABCDEF+HeiseiMin-W3 becomes /HeiseiMin-W3; a name without a plus sign is returned
		/// unchanged.
		/// </summary>
		internal string FontName
		{
			get
			{
				string name = this.BaseFont;
				int delimiterPos = name.IndexOf("+");
				if (delimiterPos >= 0)
				{
					name = "/" + name.Substring(delimiterPos + 1);
				}
				return name;
			}
		}

		internal string BaseFont
		{
			get { return this.fontDictionaryObject.Dictionary.GetString("/BaseFont", ""); }
		}

		internal abstract double AbsoluteHeight { get; }

		internal abstract double Height { get; }

		internal abstract bool IsWordSpacingSupported { get; }

		internal double Orientation { get; set; }

		internal abstract byte[] PrintCommands(string text);

		/// <summary>
		/// Each space becomes )n( , so the offset sits between two literal strings and the space
		/// glyph opens the next one. With width 60, measured width 50, one space and size 10, a b
		/// becomes (a)-1000( b).
		/// </summary>
		internal virtual byte[] PrintJustifiedCommands(string text, double width)
		{
			int countWhiteSpaces = 0;

			for (int i = 0; i < text.Length; i++)
			{
				if (text[i] == ' ')
				{
					countWhiteSpaces++;
				}
			}

			// The text is measured before escaping, as it is drawn.
			double textWidth = this.MeasureString(text);
			text = this.ReplaceSpecialChars(text);

			double scaledAdjustment = 0;

			string adjText;

			if (countWhiteSpaces > 0)
			{
				scaledAdjustment = (1000*(width - textWidth)/
					countWhiteSpaces /size);

				adjText = String.Format(
					CultureInfo.InvariantCulture,
					"){0:0.######}( ",
					-scaledAdjustment);

				text = text.Replace(" ", adjText);
			}

			text = "(" + text + ")";

			System.Text.Encoding enc =
				System.Text.Encoding.GetEncoding(1252);

			return enc.GetBytes(text);
		}

		/// <summary>
		/// Backslashes are escaped first; doing that later would double the backslashes added for
		/// the other characters.
		/// </summary>
		internal virtual string ReplaceSpecialChars(string text)
		{
			System.Text.StringBuilder sb = new System.Text.StringBuilder(text);
			sb.Replace("\\", "\\\\");
			sb.Replace("\n", "\\n");
			sb.Replace("\r", "\\r");
			sb.Replace("\t", "\\t");
			sb.Replace("\b", "\\b");
			sb.Replace("\f", "\\f");
			sb.Replace("(", "\\(");
			sb.Replace(")", "\\)");

			return sb.ToString();
		}

		internal virtual void DefineGlyphs(string text)
		{
		}

		/// <summary>
		/// Returns how many characters fit, counting any trimmed leading spaces. Words are added
		/// until one would pass the width, while spaces and carriage returns are always added as
		/// one-character pieces, and a carriage return ends the line after it is counted. A first
		/// word wider than the line is cut letter by letter when BreakLongWords is set; otherwise
		/// the negated count signals that it does not fit.
		/// </summary>
		protected internal virtual int GetFittedTextLength(string text, double width, Shapes.PDFTextFormatOptions tfo)
		{
			double line = 0;
			int wordStart = 0;
			int letterSpace, wordSpace, moveToSpace = 0;
			bool forceCharSplit = false;
			double wordWidth;

			char[] spaces = new char[] { ' ' };
			char[] sep = new char[] { ' ', '\r' };

			bool MultiLineFirstWord = true;
			string s;
			string word;

			if ((tfo.KeepWhiteSpaces) && tfo.Align < PDFTextAlign.JustifyAlign)
				s = text;
			else
			{
				s = text.TrimStart(spaces);
				moveToSpace = text.Length - s.Length;
			}

			do
			{
				wordSpace = s.IndexOfAny(sep);

				if (wordSpace >= 0)
				{
					if (wordSpace == 0)
					{
						letterSpace = 1;
						forceCharSplit = false;
					}
					else
					{
						letterSpace = wordSpace;
						forceCharSplit = true;
					}

					word = s.Substring(0, letterSpace);
					s = s.Substring(letterSpace);
				}
				else
				{
					word = s;
					letterSpace = word.Length;
					s = "";
					forceCharSplit = true;
				}

				wordWidth = this.MeasureString(word);

				// If every character measures 5 and the width is 20, "ab cd" takes ab (10) and the
				// space (15), then cd would reach 25, so 3 is returned. MeasureString adds the
				// bold italic extra to each word separately.
				if (forceCharSplit && (line + wordWidth > width) && !MultiLineFirstWord)
					break;

				line += wordWidth;
				wordStart += letterSpace;

				if (forceCharSplit && MultiLineFirstWord)
				{
					MultiLineFirstWord = false;
					if (wordWidth > width)
					{
						if (tfo.BreakLongWords)
						{
							double partWidth = 0,
							       letterWidth = 0;

							for (wordStart = 0; wordStart < word.Length; wordStart++)
							{
								letterWidth = this.MeasureString(word.Substring(wordStart, 1));

								if (partWidth + letterWidth > width)
								{
									break;
								}

								partWidth += letterWidth;
							}
						}
						else
							wordStart = -wordStart;

						break;
					}
				}

				if (word != "" && word[0] == '\r')
					break;
			}
			while (s != "");

			return (wordStart + moveToSpace);
		}

		public double Size
		{
			get { return this.size; }
			set { this.size = value; }
		}

		public virtual bool Bold
		{
			get { return this.bold; }
			set { this.bold = value; }
		}

		public virtual bool Italic
		{
			get { return this.italic; }
			set { this.italic = value; }
		}

		public bool Underline
		{
			get { return this.underline; }
			set { this.underline = value; }
		}

		public bool Strikethrough
		{
			get { return this.strikethrough; }
			set { this.strikethrough = value; }
		}

		public bool Overline
		{
			get { return this.overline; }
			set { this.overline = value; }
		}

		/// <summary>
		/// Sums GetCharWidth in thousandths and scales by Size; bold italic adds Size × 0.039. At
		/// size 10, two characters of width 500 give 10, or 10.39 in bold italic. A null text
		/// counts as zero width before the extra is added.
		/// </summary>
		public virtual double MeasureString(string text)
		{
			double textWidth = 0;

			if (text != null)
			{
				for (int i = 0; i < text.Length; i++)
				{
					textWidth += GetCharWidth(text[i]);
				}
			}

			double alpha = 0;

			if (Bold && Italic)
				alpha = (Size/10)*(0.39);

			return (textWidth)*Size/1000 + alpha;
		}

		public abstract double GetCharWidth(char charCode);
	}
}
