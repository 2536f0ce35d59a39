/*
 * Represents a TrueType font for PDF output. It is built either from a font file or stream, which
 * is parsed into a new font dictionary, or from an existing PDF font dictionary, whose embedded
 * /FontFile2 program can be parsed. Fonts whose /Subtype is /TrueType are simple fonts: they write
 * 1252-encoded literal strings and look up widths in /Widths. All other fonts are treated as
 * composite: they write two-byte glyph indexes in hex, and DefineGlyphs records each used glyph's
 * width in the descendant font's /W array. Metrics are always read back from the font descriptor
 * by LoadFontMetrics, after the dictionary has been set.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Fonts
{
    using GARSALIX.Components.PDF4NET.Cos;
    using System;
    using System.Globalization;
    using System.IO;
    using System.Text;
    
    public class TrueTypeFont : PDFFontBase
    {
        // Fields
        private TrueTypeFonts.TrueTypeFontParser parser;
        /// <summary>
        /// Becomes true only in InitializeFromParser. The IsFontSubset setter can clear it but
        /// never set it again.
        /// </summary>
        private bool isFontSubset;
        /// <summary>
        /// Holds the parser's FriendlyName, or the name copied from a source font. It stays null
        /// for fonts built from a dictionary alone.
        /// </summary>
        private string fontName;

        // Methods
        internal TrueTypeFont(PDFCosObject fontDictionaryObject, bool buildParser)
        {
            this.FontDictionaryObject = fontDictionaryObject;
            // A simple TrueType font keeps its descriptor directly in the font dictionary. A
            // composite font without one here simply gets no parser, though LoadFontMetrics still
            // searches its descendant font.
            PDFDictionary fontDescriptor = base.FontDictionaryObject.Dictionary.GetDictionary("/FontDescriptor", (PDFDictionary) null);
            if (fontDescriptor != null)
            {
                PDFCosObject fontFile = fontDescriptor.GetCosObject("/FontFile2", (PDFCosObject) null);
                if (fontFile != null)
                {
                    if (buildParser)
                    {
                        // The embedded font program is read from its decoded bytes. This
                        // constructor does not call Parse, unlike CreateEmbeddedUnicodeCopy.
                        MemoryStream fontStream = new MemoryStream(fontFile.DecodedStream);
                        this.parser = new TrueTypeFonts.TrueTypeFontParser(fontStream);
                        fontStream.Close();
                    }
                }
            }
            // Runs whether or not a parser was built, so metrics always come from the dictionary's
            // descriptor.
            this.LoadFontMetrics();
        }

        public TrueTypeFont(string trueTypeFontFile, double size, bool embed) : this(trueTypeFontFile, size, embed, false)
        {
        }

        public TrueTypeFont(string trueTypeFontFile, double size, bool embed, bool unicode)
        {
            // The file is opened only for the length of construction, so the parser must have
            // finished reading it before the using block ends.
            using (FileStream fontStream = new FileStream(trueTypeFontFile, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                this.Size = size;
                this.parser = new TrueTypeFonts.TrueTypeFontParser(fontStream);
                this.InitializeFromParser(embed, unicode);
            }
        }

        public TrueTypeFont(string trueTypeCollectionFile, int fontIndex, double size, bool embed, bool unicode)
        {
            using (FileStream fontStream = new FileStream(trueTypeCollectionFile, FileMode.Open, FileAccess.Read, FileShare.Read))
            {
                this.Size = size;
                this.parser = new TrueTypeFonts.TrueTypeFontParser(fontStream);
                ((TrueTypeFonts.TrueTypeFontParser) this.parser).FontIndex = fontIndex;
                this.InitializeFromParser(embed, unicode);
            }
        }

        public TrueTypeFont(Stream trueTypeFontStream, double size, bool embed) : this(trueTypeFontStream, size, embed, false)
        {
        }

        public TrueTypeFont(Stream trueTypeFontStream, double size, bool embed, bool unicode)
        {
            this.Size = size;
            // The caller keeps ownership of the stream; it is not closed here.
            this.parser = new TrueTypeFonts.TrueTypeFontParser(trueTypeFontStream);
            this.InitializeFromParser(embed, unicode);
        }

        public TrueTypeFont(Stream trueTypeCollectionStream, int fontIndex, double size, bool embed, bool unicode)
        {
            this.Size = size;
            this.parser = new TrueTypeFonts.TrueTypeFontParser(trueTypeCollectionStream);
            ((TrueTypeFonts.TrueTypeFontParser) this.parser).FontIndex = fontIndex;
            this.InitializeFromParser(embed, unicode);
        }

        public TrueTypeFont(TrueTypeFont font, double size)
        {
            this.Size = size;
            // The dictionary and parser are shared by reference with the source font. Glyphs
            // marked through either font therefore land in the same parser and the same /W array.
            // Only Size differs between the two.
            this.FontDictionaryObject = font.FontDictionaryObject;
            this.parser = font.Parser;
            this.fontName = font.Name;
            this.LoadFontMetrics();
        }

        private void InitializeFromParser(bool embed, bool unicode)
        {
            // Every font built from a file or stream starts out as a subset. Clearing IsFontSubset
            // later strips the subset prefix from /BaseFont.
            this.isFontSubset = true;
            // Parse must run before FriendlyName and CreateFontDictionary are read.
            this.parser.Parse();
            this.fontName = this.parser.FriendlyName;
            this.FontDictionaryObject = this.parser.CreateFontDictionary(embed, unicode);
            string baseFont = base.FontDictionaryObject.Dictionary.GetString("/BaseFont", "");
            // /ResName is given the value of /BaseFont, so a subset font's resource name includes
            // its subset prefix.
            base.FontDictionaryObject.Dictionary.SetName("/ResName", baseFont);
            this.LoadFontMetrics();
        }

        private void LoadFontMetrics()
        {
            PDFDictionary fontDescriptor = base.FontDictionaryObject.Dictionary.GetDictionary("/FontDescriptor", (PDFDictionary) null);
            // A composite font has no descriptor of its own, so the descriptor is taken from the
            // first entry of /DescendantFonts.
            if (fontDescriptor == null)
            {
                PDFArray descendantFonts = base.FontDictionaryObject.Dictionary.GetArray("/DescendantFonts", (PDFArray) null);
                if (descendantFonts != null)
                {
                    PDFDictionary descendantFont = descendantFonts.GetDictionary(0);
                    if (descendantFont != null)
                    {
                        fontDescriptor = descendantFont.GetDictionary("/FontDescriptor", (PDFDictionary) null);
                    }
                }
            }
            if (fontDescriptor != null)
            {
                // A missing /FontName defaults to "/". Substring(1) removes the leading slash,
                // giving an empty name in that case, before the name is decoded.
                string name = GARSALIX.Components.PDF4NET.PDFHelper.DecodeName(fontDescriptor.GetString("/FontName", "/").Substring(1));
                string boundingBox = fontDescriptor.GetString("/FontBBox", "[0 0 0 0]");
                double ascent = fontDescriptor.GetNumber("/Ascent", 0d);
                double descent = fontDescriptor.GetNumber("/Descent", 0d);
                double leading = fontDescriptor.GetNumber("/Leading", 0d);
                double capHeight = fontDescriptor.GetNumber("/CapHeight", 0d);
                double xHeight = fontDescriptor.GetNumber("/XHeight", 0d);
                double stemV = fontDescriptor.GetNumber("/StemV", 0d);
                double stemH = fontDescriptor.GetNumber("/StemH", 0d);
                double avgWidth = fontDescriptor.GetNumber("/AvgWidth", 0d);
                double maxWidth = fontDescriptor.GetNumber("/MaxWidth", 0d);
                // If no descriptor was found, fontMetrics keeps whatever value it already had.
                this.fontMetrics = new PDFFontMetrics(name, ascent, descent, leading, capHeight, xHeight, stemV, stemH, avgWidth, maxWidth, boundingBox);
            }
        }

        internal TrueTypeFont CreateEmbeddedUnicodeCopy()
        {
            // The copy starts with the same dictionary and no parser. If no font program can be
            // found below, the copy is returned still holding the original dictionary, and its
            // Size is never set.
            TrueTypeFont font = new TrueTypeFont(base.FontDictionaryObject, false);
            if (this.parser == null)
            {
                PDFDictionary fontDescriptor = base.FontDictionaryObject.Dictionary.GetDictionary("/FontDescriptor", (PDFDictionary) null);
                if (fontDescriptor != null)
                {
                    PDFCosObject fontFile = fontDescriptor.GetCosObject("/FontFile2", (PDFCosObject) null);
                    if (fontFile != null)
                    {
                        MemoryStream fontStream = new MemoryStream(fontFile.DecodedStream);
                        // The parsed program is also stored on this instance, so later calls reuse
                        // it and do not parse it again.
                        this.parser = new TrueTypeFonts.TrueTypeFontParser(fontStream);
                        this.parser.Parse();
                        fontStream = null;
                    }
                }
            }
            if (this.parser != null)
            {
                font.Parser = this.parser;
                // The copy gets a new dictionary that is embedded and Unicode (both flags true)
                // but shares the parser with this font. Its metrics are then reloaded from the new
                // descriptor.
                font.FontDictionaryObject = this.parser.CreateFontDictionary(true, true);
                font.Size = this.Size;
                font.LoadFontMetrics();
            }
            return font;
        }

        internal override byte[] PrintCommands(string text)
        {
            byte[] bytes = null;
            if (this.IsWordSpacingSupported)
            {
                // Simple-font path: the text becomes a literal string in parentheses, with special
                // characters replaced, and is then encoded as Windows-1252.
                text = "(" + this.ReplaceSpecialChars(text) + ")";
                Encoding encoding = Encoding.GetEncoding(1252);
                bytes = encoding.GetBytes(text);
                string baseEncoding = "";
                PDFDictionary encodingDictionary = base.FontDictionaryObject.Dictionary.GetDictionary("/Encoding", (PDFDictionary) null);
                if (encodingDictionary != null)
                {
                    baseEncoding = encodingDictionary.GetString("/BaseEncoding", "");
                }
                else
                {
                    baseEncoding = base.FontDictionaryObject.Dictionary.GetString("/Encoding", "");
                }
                // Only /MacRomanEncoding is remapped, whether it is named directly in /Encoding or
                // as the /BaseEncoding of an encoding dictionary. Any other value leaves the 1252
                // bytes as they are.
                if (baseEncoding == "/MacRomanEncoding")
                {
                    bytes = TrueTypeFonts.TrueTypeFontParser.ToMacRoman(bytes);
                }
            }
            else
            {
                StringBuilder hex = new StringBuilder("<");
                for (int i = 0; i < text.Length; i++)
                {
                    // Composite-font path: each character becomes a four-digit big-endian hex
                    // glyph index; for example, glyph 300 (0x012C) is written as "012C".
                    // Characters with a negative glyph index are dropped from the output.
                    int glyph = this.parser.GetGlyphIndex(text[i]);
                    if (glyph >= 0)
                    {
                        hex.AppendFormat(CultureInfo.InvariantCulture, "{0:X02}{1:X02}", new object[] { (glyph >> 8) & 0xff, glyph & 0xff });
                    }
                }
                hex.Append(">");
                bytes = Encoding.ASCII.GetBytes(hex.ToString());
            }
            return bytes;
        }

        internal override byte[] PrintJustifiedCommands(string text, double width)
        {
            byte[] bytes = null;
            if (this.IsWordSpacingSupported)
            {
                bytes = base.PrintJustifiedCommands(text, width);
            }
            else
            {
                // For composite fonts the word gap is built into the hex string itself, so the
                // spaces are counted first.
                int spaceCount = 0;
                for (int i = 0; i < text.Length; i++)
                {
                    if (text[i] == ' ')
                    {
                        spaceCount++;
                    }
                }
                string spacing = "";
                if (spaceCount > 0)
                {
                    // The spare width is spread evenly over the spaces and scaled to text-space
                    // thousandths. For example, width 200, measured 180, 4 spaces and Size 10 give
                    // 1000*20/4/10 = 500, which is written as ">-500<". With no spaces, no
                    // adjustment is made.
                    double wordSpacing = (1000.0 * (width - this.MeasureString(text))) / ((double) spaceCount);
                    wordSpacing /= this.Size;
                    // The format closes the current hex string, puts the negated adjustment
                    // between strings, and opens a new string.
                    spacing = string.Format(CultureInfo.InvariantCulture, ">{0:0.######}<", new object[] { -wordSpacing });
                }
                StringBuilder hex = new StringBuilder("<");
                for (int j = 0; j < text.Length; j++)
                {
                    if (text[j] == ' ')
                    {
                        // The adjustment comes before the space glyph, which is still written.
                        hex.Append(spacing);
                    }
                    int glyph = this.parser.GetGlyphIndex(text[j]);
                    // Only -1 is mapped to glyph 0 here, so unmapped characters take up space
                    // instead of being dropped as they are in PrintCommands.
                    if (glyph == -1)
                    {
                        glyph = 0;
                    }
                    hex.AppendFormat(CultureInfo.InvariantCulture, "{0:X02}{1:X02}", new object[] { (glyph >> 8) & 0xff, glyph & 0xff });
                }
                hex.Append(">");
                bytes = Encoding.ASCII.GetBytes(hex.ToString());
            }
            return bytes;
        }

        public override double GetCharWidth(char charCode)
        {
            double width = 0;
            // With a parser, the width comes from the glyph metrics. Without one, it is looked up
            // in the dictionary's /Widths array, indexed from /FirstChar.
            if (this.parser != null)
            {
                int glyph = this.parser.GetGlyphIndex(charCode);
                width = this.parser.GetGlyphWidth(glyph);
            }
            else
            {
                int firstChar = base.FontDictionaryObject.Dictionary.GetInteger("/FirstChar", 0);
                PDFArray widths = base.FontDictionaryObject.Dictionary["/Widths"] as PDFArray;
                if (widths != null)
                {
                    // For example, with /FirstChar 32 the character 'A' (65) reads index 33. Codes
                    // outside the array, or a missing /Widths, give width 0.
                    int index = charCode - firstChar;
                    if ((index >= 0) && (index < widths.Length))
                    {
                        width = widths.GetDouble(index);
                    }
                    else
                    {
                        width = 0;
                    }
                }
            }
            return width;
        }

        internal override void DefineGlyphs(string text)
        {
            // Requires a parser. Glyphs are marked so that subsetting keeps them.
            this.parser.MarkUsedGlyphs(text);
            if (!this.IsWordSpacingSupported)
            {
                PDFArray descendantFonts = base.FontDictionaryObject.Dictionary.GetArray("/DescendantFonts", (PDFArray) null);
                // A composite font is assumed to have /DescendantFonts with a /W array; neither is
                // checked for null.
                PDFCosObject descendantFont = descendantFonts.GetCosObject(0);
                PDFArray widths = descendantFont.Dictionary.GetArray("/W", (PDFArray) null);
                for (int i = 0; i < text.Length; i++)
                {
                    bool found = false;
                    int glyph = this.parser.GetGlyphIndex(text[i]);
                    if (glyph >= 0)
                    {
                        for (int j = 0; j < widths.Length; j++)
                        {
                            // /W holds two kinds of entries: "first last width", a range sharing
                            // one width, and "first [w1 w2 ...]", consecutive widths starting at
                            // first.
                            double first = widths.GetDouble(j);
                            PDFNumber last = widths.GetItem(j + 1) as PDFNumber;
                            if (last != null)
                            {
                                double lastValue = last.Value;
                                if ((first <= glyph) && (glyph <= lastValue))
                                {
                                    found = true;
                                    break;
                                }
                                // Together with the loop's own increment, this skips all three
                                // items of a "first last width" entry.
                                j += 2;
                            }
                            else
                            {
                                PDFArray rangeWidths = widths.GetArray(j + 1);
                                if (rangeWidths != null)
                                {
                                    if ((first <= glyph) && (glyph < (first + rangeWidths.Length)))
                                    {
                                        found = true;
                                        break;
                                    }
                                    // Together with the loop's own increment, this skips both
                                    // items of a "first [widths]" entry.
                                    j++;
                                }
                            }
                        }
                        if (!found)
                        {
                            double glyphWidth = this.parser.GetGlyphWidth(glyph);
                            PDFArray glyphWidths = new PDFArray(new double[] { glyphWidth });
                            // A missing glyph is appended as "glyph [width]". Later calls will
                            // find that entry, so each glyph is added only once.
                            widths.Add(new PDFNumber((double) glyph));
                            widths.Add(glyphWidths);
                        }
                    }
                }
            }
        }

        // Properties
        internal TrueTypeFonts.TrueTypeFontParser Parser
        {
            // Set by CreateEmbeddedUnicodeCopy to share one parser between fonts.
            get
            {
                return this.parser;
            }
            set
            {
                this.parser = value;
            }
        }

        public string Name
        {
            get
            {
                return this.fontName;
            }
        }

        internal override double AbsoluteHeight
        {
            get
            {
                // The height is read from the descriptor of the font dictionary itself (simple
                // fonts) or of its first descendant font (composite fonts). A missing descriptor
                // is not handled.
                double height = double.NaN;
                PDFDictionary fontDescriptor = null;
                if (this.IsWordSpacingSupported)
                {
                    fontDescriptor = base.FontDictionaryObject.Dictionary.GetDictionary("/FontDescriptor", (PDFDictionary) null);
                }
                else
                {
                    PDFArray descendantFonts = base.FontDictionaryObject.Dictionary.GetArray("/DescendantFonts", (PDFArray) null);
                    PDFCosObject descendantFont = descendantFonts.GetCosObject(0);
                    fontDescriptor = descendantFont.Dictionary.GetDictionary("/FontDescriptor", (PDFDictionary) null);
                }
                height = fontDescriptor.GetNumber("/CapHeight", double.NaN);
                // If there is no /CapHeight, /Ascent is used, and if that is missing too, 750. The
                // result is scaled by Size/1000: for example, Size 12 with /CapHeight 700 gives
                // 8.4.
                if (double.IsNaN(height))
                {
                    height = fontDescriptor.GetNumber("/Ascent", double.NaN);
                    if (double.IsNaN(height))
                    {
                        height = 750;
                    }
                }
                return ((this.Size * height) / 1000);
            }
        }

        internal override double Height
        {
            get
            {
                // The line height is just the point size, with no use of ascent or descent.
                return this.Size;
            }
        }

        internal bool IsFontSubset
        {
            get
            {
                return this.isFontSubset;
            }
            set
            {
                // The setter acts only while the font is still a subset, so once subsetting is
                // turned off it cannot be turned back on.
                if (this.isFontSubset)
                {
                    this.isFontSubset = value;
                    this.parser.IsFontSubset = this.isFontSubset;
                    if (!this.isFontSubset)
                    {
                        string baseFont = base.FontDictionaryObject.Dictionary.GetString("/BaseFont", "");
                        // Everything up to the first '+' is removed; for example, "/ABCDEF+Arial"
                        // becomes "/Arial". Without a '+', the name is written back unchanged.
                        int separator = baseFont.IndexOf("+");
                        if (separator >= 0)
                        {
                            baseFont = "/" + baseFont.Substring(separator + 1);
                        }
                        base.FontDictionaryObject.Dictionary.SetName("/BaseFont", baseFont);
                    }
                }
            }
        }

        internal override bool IsWordSpacingSupported
        {
            get
            {
                // True only for simple /TrueType fonts. This flag chooses between the
                // literal-string path and the glyph-index hex path in every printing, width and
                // height method.
                return (base.FontDictionaryObject.Dictionary.GetString("/Subtype", "") == "/TrueType");
            }
        }
    }
}
