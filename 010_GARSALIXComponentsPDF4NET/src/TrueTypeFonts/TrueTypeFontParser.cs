using System;
using System.Collections.Generic;
using System.IO;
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
	/// The TrueType (and TrueType collection) parser behind TrueTypeFont and TrueTypeSubsetter.
	/// Only its members are declared here; reading the tables and building the font
	/// dictionaries belongs to the fonts issue (issue 11) and throws until then.
	/// </summary>
	internal class TrueTypeFontParser
	{
		internal class HeadTableData { internal short IndexToLocFormat; }
		internal class MaxpTableData { internal ushort NumGlyphs; }

		private Stream fontStream;
		private Dictionary<string, TableEntry> tableDirectory = new Dictionary<string, TableEntry>();

		internal TrueTypeFontParser(Stream fontStream)
		{
			this.fontStream = fontStream;
		}

		internal int FontIndex { get; set; }
		internal string FriendlyName { get; set; }
		internal bool IsFontSubset { get; set; }
		internal byte[] CIDSet { get; set; }
		internal Dictionary<string, TableEntry> TableDirectory { get { return tableDirectory; } }
		internal HeadTableData HeadTable { get; set; }
		internal MaxpTableData MaxpTable { get; set; }

		private static Exception Missing()
		{
			return new NotSupportedException("TrueType font parsing is not available yet (issue 11).");
		}

		/// <summary>Reads the table directory and the tables the font needs.</summary>
		internal void Parse() { throw Missing(); }

		/// <summary>Builds the font dictionary, embedded or not, WinAnsi or Identity-H.</summary>
		internal PDFCosObject CreateFontDictionary(bool embed, bool unicode) { throw Missing(); }

		/// <summary>Gives the glyph index of a character through the cmap.</summary>
		internal int GetGlyphIndex(char c) { throw Missing(); }

		/// <summary>Gives a glyph's advance width in 1/1000 units.</summary>
		internal double GetGlyphWidth(int glyph) { throw Missing(); }

		/// <summary>Records the glyphs of a text as used, for subsetting.</summary>
		internal void MarkUsedGlyphs(string text) { throw Missing(); }

		/// <summary>Builds the /ToUnicode CMap stream.</summary>
		internal PDFObject CreateToUnicodeMap() { throw Missing(); }

		/// <summary>Gives the font program to embed (subset when IsFontSubset).</summary>
		internal byte[] GetFontProgram() { throw Missing(); }

		/// <summary>Maps Windows-1252 bytes to Mac Roman bytes.</summary>
		internal static byte[] ToMacRoman(byte[] bytes)
		{
			string text = System.Text.Encoding.GetEncoding(1252).GetString(bytes);
			return System.Text.Encoding.GetEncoding(10000).GetBytes(text);
		}
	}
}
