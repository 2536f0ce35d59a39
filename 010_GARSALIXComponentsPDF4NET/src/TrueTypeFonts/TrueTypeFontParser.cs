using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;

namespace TrueTypeFonts
{
	/// <summary>
	/// One entry of a TrueType table directory.
	/// </summary>
	internal class TableEntry
	{
		internal uint CheckSum;
		internal uint Offset;
		internal uint Length;
		internal byte[] Data;
	}

	/// <summary>
	/// The TrueType (and TrueType collection) parser behind TrueTypeFont and TrueTypeSubsetter:
	/// reads the tables a PDF font needs (head, hhea, hmtx, maxp, cmap, name, OS/2, post), builds
	/// the font dictionaries (simple WinAnsi or Type0 Identity-H) and, when the document is saved,
	/// the /ToUnicode map and the font program of the glyphs used.
	/// </summary>
	internal class TrueTypeFontParser
	{
		internal class HeadTableData { internal short IndexToLocFormat; }
		internal class MaxpTableData { internal ushort NumGlyphs; }

		private byte[] font;
		private Dictionary<string, TableEntry> tableDirectory = new Dictionary<string, TableEntry>();
		private Dictionary<int, int> charToGlyph = new Dictionary<int, int>();
		private Dictionary<int, char> usedGlyphs = new Dictionary<int, char>();
		private int[] advanceWidths;
		private int unitsPerEm = 1000;
		private bool symbolic;
		private string postScriptName;

		internal TrueTypeFontParser(Stream fontStream)
		{
			// The whole font is copied: callers close the stream before the tables are read.
			MemoryStream copy = new MemoryStream();
			byte[] buffer = new byte[65536];
			int read;
			while ((read = fontStream.Read(buffer, 0, buffer.Length)) > 0)
				copy.Write(buffer, 0, read);
			font = copy.ToArray();
			IsFontSubset = true;
		}

		internal int FontIndex { get; set; }
		internal string FriendlyName { get; set; }
		internal bool IsFontSubset { get; set; }
		internal byte[] CIDSet { get; set; }
		internal Dictionary<string, TableEntry> TableDirectory { get { return tableDirectory; } }
		internal HeadTableData HeadTable { get; set; }
		internal MaxpTableData MaxpTable { get; set; }

		private int U16(int pos) { return (font[pos] << 8) | font[pos + 1]; }
		private int S16(int pos) { return (short)U16(pos); }
		private uint U32(int pos) { return (uint)((font[pos] << 24) | (font[pos + 1] << 16) | (font[pos + 2] << 8) | font[pos + 3]); }

		private int TableOffset(string tag)
		{
			TableEntry entry;
			return tableDirectory.TryGetValue(tag, out entry) ? (int)entry.Offset : -1;
		}

		private double Scale(int value)
		{
			return value * 1000.0 / unitsPerEm;
		}

		/// <summary>Reads the table directory and the tables the font needs.</summary>
		internal void Parse()
		{
			int directory = 0;
			if (Encoding.ASCII.GetString(font, 0, 4) == "ttcf")
			{
				if (FontIndex < 0 || FontIndex >= (int)U32(8))
					throw new ArgumentOutOfRangeException("fontIndex");
				directory = (int)U32(12 + 4 * FontIndex);
			}
			int numTables = U16(directory + 4);
			SortedDictionary<string, TableEntry> tables = new SortedDictionary<string, TableEntry>(StringComparer.Ordinal);
			for (int i = 0; i < numTables; i++)
			{
				int p = directory + 12 + 16 * i;
				TableEntry entry = new TableEntry();
				entry.CheckSum = U32(p + 4);
				entry.Offset = U32(p + 8);
				entry.Length = U32(p + 12);
				entry.Data = new byte[entry.Length];
				Array.Copy(font, entry.Offset, entry.Data, 0, entry.Length);
				tables[Encoding.ASCII.GetString(font, p, 4)] = entry;
			}
			// The subsetter writes the directory in this order, which must be sorted by tag.
			tableDirectory.Clear();
			foreach (KeyValuePair<string, TableEntry> pair in tables)
				tableDirectory.Add(pair.Key, pair.Value);
			foreach (string required in new string[] { "head", "hhea", "hmtx", "maxp", "cmap" })
				if (!tableDirectory.ContainsKey(required))
					throw new PDFException("The font has no " + required + " table.");

			int head = TableOffset("head");
			unitsPerEm = U16(head + 18);
			HeadTable = new HeadTableData();
			HeadTable.IndexToLocFormat = (short)S16(head + 50);
			MaxpTable = new MaxpTableData();
			MaxpTable.NumGlyphs = (ushort)U16(TableOffset("maxp") + 4);

			int numberOfHMetrics = U16(TableOffset("hhea") + 34);
			int hmtx = TableOffset("hmtx");
			advanceWidths = new int[Math.Max(numberOfHMetrics, 1)];
			for (int i = 0; i < numberOfHMetrics; i++)
				advanceWidths[i] = U16(hmtx + 4 * i);

			ReadCmap();
			ReadNames();
		}

		private void ReadCmap()
		{
			int cmap = TableOffset("cmap");
			int best = -1, bestRank = 0;
			for (int i = 0; i < U16(cmap + 2); i++)
			{
				int p = cmap + 4 + 8 * i;
				int platform = U16(p), encoding = U16(p + 2);
				int subtable = cmap + (int)U32(p + 4);
				int format = U16(subtable);
				// Unicode BMP (3,1) first, then full Unicode (3,10), then the Unicode platform, then
				// symbol (3,0), then Mac Roman (1,0).
				int rank = platform == 3 && encoding == 1 && format == 4 ? 5
					: platform == 3 && encoding == 10 && format == 12 ? 4
					: platform == 0 && (format == 4 || format == 12) ? 3
					: platform == 3 && encoding == 0 && format == 4 ? 2
					: platform == 1 && encoding == 0 && (format == 0 || format == 6) ? 1 : 0;
				if (rank > bestRank)
				{
					bestRank = rank;
					best = subtable;
				}
			}
			if (best < 0)
				throw new PDFException("The font has no usable cmap subtable.");
			symbolic = bestRank == 2;
			int fmt = U16(best);
			if (fmt == 4)
			{
				int segCount = U16(best + 6) / 2;
				int ends = best + 14, starts = ends + 2 * segCount + 2, deltas = starts + 2 * segCount, ranges = deltas + 2 * segCount;
				for (int s = 0; s < segCount; s++)
				{
					int end = U16(ends + 2 * s), start = U16(starts + 2 * s), delta = U16(deltas + 2 * s), range = U16(ranges + 2 * s);
					for (int c = start; c <= end && c != 0xFFFF; c++)
					{
						int glyph;
						if (range == 0)
							glyph = (c + delta) & 0xFFFF;
						else
						{
							glyph = U16(ranges + 2 * s + range + 2 * (c - start));
							if (glyph != 0)
								glyph = (glyph + delta) & 0xFFFF;
						}
						if (glyph != 0)
							charToGlyph[c] = glyph;
					}
				}
			}
			else if (fmt == 12)
			{
				for (uint g = 0, groups = U32(best + 12); g < groups; g++)
				{
					int p = best + 16 + 12 * (int)g;
					uint start = U32(p), end = Math.Min(U32(p + 4), 0xFFFF), glyph = U32(p + 8);
					for (uint c = start; c <= end; c++)
						charToGlyph[(int)c] = (int)(glyph + c - start);
				}
			}
			else if (fmt == 0)
			{
				for (int c = 0; c < 256; c++)
					if (font[best + 6 + c] != 0)
						charToGlyph[c] = font[best + 6 + c];
			}
			else
			{
				int first = U16(best + 6), count = U16(best + 8);
				for (int i = 0; i < count; i++)
					if (U16(best + 10 + 2 * i) != 0)
						charToGlyph[first + i] = U16(best + 10 + 2 * i);
			}
			if (bestRank == 1)
			{
				// A Mac Roman table is keyed by Mac Roman bytes: rekey it by Unicode.
				Dictionary<int, int> unicode = new Dictionary<int, int>();
				Encoding mac = Encoding.GetEncoding(10000);
				foreach (KeyValuePair<int, int> pair in charToGlyph)
					unicode[mac.GetString(new byte[] { (byte)pair.Key })[0]] = pair.Value;
				charToGlyph = unicode;
			}
		}

		private void ReadNames()
		{
			int name = TableOffset("name");
			Dictionary<int, string> names = new Dictionary<int, string>();
			if (name >= 0)
			{
				int strings = name + U16(name + 4);
				for (int i = 0; i < U16(name + 2); i++)
				{
					int p = name + 6 + 12 * i;
					int platform = U16(p), encoding = U16(p + 2), language = U16(p + 4), id = U16(p + 6);
					int length = U16(p + 8), offset = strings + U16(p + 10);
					string value = null;
					if (platform == 3 && (encoding == 1 || encoding == 0))
					{
						if (!names.ContainsKey(id) || language == 0x409)
							value = Encoding.BigEndianUnicode.GetString(font, offset, length);
					}
					else if (platform == 1 && encoding == 0 && !names.ContainsKey(id))
						value = Encoding.GetEncoding(10000).GetString(font, offset, length);
					if (value != null)
						names[id] = value;
				}
			}
			string family;
			names.TryGetValue(1, out family);
			string full;
			FriendlyName = names.TryGetValue(4, out full) ? full : family ?? "TrueTypeFont";
			string ps;
			if (!names.TryGetValue(6, out ps))
				ps = FriendlyName;
			// A PDF name keeps only printable characters other than delimiters and spaces.
			StringBuilder sb = new StringBuilder();
			foreach (char c in ps)
				if (c > ' ' && c < 127 && "()<>[]{}/%#".IndexOf(c) < 0)
					sb.Append(c);
			postScriptName = sb.Length > 0 ? sb.ToString() : "TrueTypeFont";
		}

		private PDFCosObject CreateFontDescriptor(string baseFont)
		{
			int head = TableOffset("head"), hhea = TableOffset("hhea"), os2 = TableOffset("OS/2"), post = TableOffset("post");
			double ascent = Scale(S16(hhea + 4)), descent = Scale(S16(hhea + 6));
			double capHeight = ascent, xHeight = ascent / 2, avgWidth = 0;
			int weight = 400;
			if (os2 >= 0)
			{
				avgWidth = Scale(S16(os2 + 2));
				weight = U16(os2 + 4);
				if (U16(os2) >= 2)
				{
					xHeight = Scale(S16(os2 + 86));
					capHeight = Scale(S16(os2 + 88));
				}
			}
			double italicAngle = post >= 0 ? S16(post + 4) + U16(post + 6) / 65536.0 : 0;
			int flags = symbolic ? 4 : 32;
			if (post >= 0 && U32(post + 12) != 0)
				flags |= 1;
			if (italicAngle != 0)
				flags |= 64;

			PDFCosObject descriptor = new PDFCosObject();
			PDFDictionary d = descriptor.Dictionary;
			d.SetName("/Type", "/FontDescriptor");
			d.SetName("/FontName", baseFont);
			d.SetInteger("/Flags", flags);
			d.SetArray("/FontBBox", new PDFArray(new double[] { Math.Round(Scale(S16(head + 36))), Math.Round(Scale(S16(head + 38))), Math.Round(Scale(S16(head + 40))), Math.Round(Scale(S16(head + 42))) }));
			d.SetNumber("/ItalicAngle", italicAngle);
			d.SetNumber("/Ascent", Math.Round(ascent));
			d.SetNumber("/Descent", Math.Round(descent));
			d.SetNumber("/Leading", Math.Round(Scale(S16(hhea + 8))));
			d.SetNumber("/CapHeight", Math.Round(capHeight));
			d.SetNumber("/XHeight", Math.Round(xHeight));
			d.SetInteger("/StemV", weight >= 600 ? 120 : 80);
			d.SetNumber("/AvgWidth", Math.Round(avgWidth));
			d.SetNumber("/MaxWidth", Math.Round(Scale(U16(hhea + 10))));
			return descriptor;
		}

		/// <summary>Builds the font dictionary, embedded or not, WinAnsi or Identity-H.</summary>
		internal PDFCosObject CreateFontDictionary(bool embed, bool unicode)
		{
			string baseFont = "/" + postScriptName;
			if (embed)
			{
				// A subset carries a tag of six capitals before its name.
				Random random = new Random(Guid.NewGuid().GetHashCode());
				StringBuilder tag = new StringBuilder("/");
				for (int i = 0; i < 6; i++)
					tag.Append((char)('A' + random.Next(26)));
				baseFont = tag + "+" + postScriptName;
			}
			PDFCosObject fontObject = new PDFCosObject();
			PDFDictionary font = fontObject.Dictionary;
			font.SetName("/Type", "/Font");
			font.SetName("/BaseFont", baseFont);
			PDFCosObject descriptor = CreateFontDescriptor(baseFont);
			if (unicode)
			{
				PDFCosObject descendant = new PDFCosObject();
				descendant.Dictionary.SetName("/Type", "/Font");
				descendant.Dictionary.SetName("/Subtype", "/CIDFontType2");
				descendant.Dictionary.SetName("/BaseFont", baseFont);
				PDFDictionary systemInfo = new PDFDictionary();
				systemInfo.SetString("/Registry", "Adobe");
				systemInfo.SetString("/Ordering", "Identity");
				systemInfo.SetInteger("/Supplement", 0);
				descendant.Dictionary.SetDictionary("/CIDSystemInfo", systemInfo);
				descendant.Dictionary.SetCosObject("/FontDescriptor", descriptor);
				descendant.Dictionary.SetInteger("/DW", (int)Math.Round(GetGlyphWidth(0)));
				descendant.Dictionary.SetArray("/W", new PDFArray());
				descendant.Dictionary.SetName("/CIDToGIDMap", "/Identity");
				if (embed)
					descriptor.Dictionary.SetObject("/CIDSet", new PDFNull());
				font.SetName("/Subtype", "/Type0");
				font.SetName("/Encoding", "/Identity-H");
				PDFArray descendants = new PDFArray();
				descendants.Add(descendant);
				font.SetArray("/DescendantFonts", descendants);
			}
			else
			{
				font.SetName("/Subtype", "/TrueType");
				font.SetInteger("/FirstChar", 32);
				font.SetInteger("/LastChar", 255);
				Encoding ansi = Encoding.GetEncoding(1252);
				double[] widths = new double[224];
				for (int code = 32; code < 256; code++)
					widths[code - 32] = Math.Round(GetGlyphWidth(GetGlyphIndex(ansi.GetString(new byte[] { (byte)code })[0])));
				font.SetArray("/Widths", new PDFArray(widths));
				if (!symbolic)
					font.SetName("/Encoding", "/WinAnsiEncoding");
				font.SetCosObject("/FontDescriptor", descriptor);
			}
			// The parser rides along with the font until the document is saved, when the font
			// program of the used glyphs is embedded (PageGeometry.SubsetFonts).
			if (embed)
				font.SetObject("/PDF4NET:TTP", new PDFNull(this));
			return fontObject;
		}

		/// <summary>Gives the glyph index of a character through the cmap, -1 when it has none.</summary>
		internal int GetGlyphIndex(char c)
		{
			int glyph;
			if (charToGlyph.TryGetValue(c, out glyph))
				return glyph;
			// Symbol fonts map their codes to U+F000 and up.
			if (symbolic && charToGlyph.TryGetValue(0xF000 + (c & 0xFF), out glyph))
				return glyph;
			return -1;
		}

		/// <summary>Gives a glyph's advance width in 1/1000 units (0 for no glyph).</summary>
		internal double GetGlyphWidth(int glyph)
		{
			if (glyph < 0)
				return 0;
			return Scale(advanceWidths[Math.Min(glyph, advanceWidths.Length - 1)]);
		}

		/// <summary>Records the glyphs of a text as used, for subsetting.</summary>
		internal void MarkUsedGlyphs(string text)
		{
			if (!usedGlyphs.ContainsKey(0))
				usedGlyphs[0] = '\0';
			foreach (char c in text)
			{
				int glyph = GetGlyphIndex(c);
				if (glyph > 0 && (!usedGlyphs.ContainsKey(glyph) || usedGlyphs[glyph] == '\0'))
					usedGlyphs[glyph] = c;
			}
		}

		/// <summary>Builds the /ToUnicode CMap stream: each used glyph to its character.</summary>
		internal PDFObject CreateToUnicodeMap()
		{
			List<int> glyphs = new List<int>();
			foreach (KeyValuePair<int, char> pair in usedGlyphs)
				if (pair.Value != '\0')
					glyphs.Add(pair.Key);
			glyphs.Sort();
			StringBuilder sb = new StringBuilder();
			sb.Append("/CIDInit /ProcSet findresource begin\n12 dict begin\nbegincmap\n");
			sb.Append("/CIDSystemInfo << /Registry (Adobe) /Ordering (UCS) /Supplement 0 >> def\n");
			sb.Append("/CMapName /Adobe-Identity-UCS def\n/CMapType 2 def\n");
			sb.Append("1 begincodespacerange\n<0000> <FFFF>\nendcodespacerange\n");
			for (int i = 0; i < glyphs.Count; i += 100)
			{
				int count = Math.Min(100, glyphs.Count - i);
				sb.Append(count.ToString(CultureInfo.InvariantCulture)).Append(" beginbfchar\n");
				for (int j = i; j < i + count; j++)
					sb.AppendFormat(CultureInfo.InvariantCulture, "<{0:X4}> <{1:X4}>\n", glyphs[j], (int)usedGlyphs[glyphs[j]]);
				sb.Append("endbfchar\n");
			}
			sb.Append("endcmap\nCMapName currentdict /CMap defineresource pop\nend\nend\n");
			PDFCosObject map = new PDFCosObject();
			map.Stream = PDFHelper.EncodeFlate(Encoding.ASCII.GetBytes(sb.ToString()));
			map.Dictionary.SetName("/Filter", "/FlateDecode");
			return map;
		}

		/// <summary>Gives the font program to embed (subset when IsFontSubset) and sets CIDSet.</summary>
		internal byte[] GetFontProgram()
		{
			if (!usedGlyphs.ContainsKey(0))
				usedGlyphs[0] = '\0';
			TrueTypeSubsetter subsetter = new TrueTypeSubsetter(this, usedGlyphs);
			subsetter.BuildSubset = IsFontSubset;
			byte[] program = subsetter.GetSubsetPackage();
			CIDSet = subsetter.CIDSet;
			if (CIDSet == null)
			{
				// The whole font: every glyph is present.
				CIDSet = new byte[(MaxpTable.NumGlyphs + 7) / 8];
				for (int g = 0; g < MaxpTable.NumGlyphs; g++)
					CIDSet[g / 8] |= (byte)(0x80 >> (g % 8));
			}
			return program;
		}

		/// <summary>Maps Windows-1252 bytes to Mac Roman bytes.</summary>
		internal static byte[] ToMacRoman(byte[] bytes)
		{
			string text = System.Text.Encoding.GetEncoding(1252).GetString(bytes);
			return System.Text.Encoding.GetEncoding(10000).GetBytes(text);
		}
	}
}
