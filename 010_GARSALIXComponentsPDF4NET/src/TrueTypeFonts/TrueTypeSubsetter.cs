/*
 * Builds a TrueType font program for embedding, either a subset that keeps only the used glyphs
 * together with the components of composite glyphs, or a copy of every table. The constructor
 * copies the parser's non-null tables and narrows the subset list to the listed tables the font
 * actually has. GetSubsetPackage drives the work: unless the font has a CFF table, MapFontTables
 * reads loca, extends usedGlyphs with components, rebuilds glyf and loca and fills the CIDSet
 * bitmap, and then the header, table directory and table data are written in that order,
 * big-endian, into one stream. Glyph ids keep their numbers, because unused glyphs become empty
 * entries rather than being removed.
 */
using System;
using System.IO;
using System.Text;
using System.Collections.Generic;

namespace TrueTypeFonts
{
	internal class TrueTypeSubsetter
	{
		// describes fonts being embedded
		// which contain TrueType glyphs in their outlines
		// currently we don't support the ''CFF " table
		// outlines in CFF tables

		#region Private fields

		private string[] orderedTableNames;

		// glyph flags
		private const int ARG_1_AND_2_ARE_WORDS = 1;
		private const int WE_HAVE_A_SCALE = 8;
		private const int MORE_COMPONENTS = 32;
		private const int WE_HAVE_AN_X_AND_Y_SCALE = 64;
		private const int WE_HAVE_A_TWO_BY_TWO = 128;

		/// <summary>
		/// Tag to table entry; holds only the non-null entries copied in the constructor.
		/// </summary>
		private System.Collections.Generic.Dictionary<string, TableEntry> fontTable;
		/// <summary>
		/// Keys are glyph ids; the caller's dictionary is kept by reference and grown in place when
		/// composite components are found.
		/// </summary>
		private Dictionary<int, char> usedGlyphs;

		/// <summary>
		/// Zero means loca holds 16-bit halved offsets, one means 32-bit offsets.
		/// </summary>
		private int indexToLocFormat;
		private int numberOfGlyphs;

		private byte[] newLocaTable;
		private byte[] newGlyfTable;

		private bool buildSubset;
		/// <summary>
		/// Stays null until MapFontTables runs.
		/// </summary>
		private byte[] cidSet;

		#endregion

		// names of tables desirable for embedding into subset
		private string[] subsettableNames = { "cmap", "cvt ", "fpgm", "glyf",
					 "head", "hhea", "hmtx", "loca", "maxp", "prep" };

		// checks to see whether a table is required and should be written
		private int[] requiredTablesIndexes = { 0, 0,
			1, 1,
			2, 2, 2, 2,
			3, 3, 3, 3, 3, 3, 3, 3,
			4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4, 4,
			5};

		internal TrueTypeSubsetter(TrueTypeFontParser ttp, Dictionary<int, char> usedGlyphs)
		{
			List<string> allTableNames = new List<string>();

			List<string> requiredTableNames = new List<string>();

			this.fontTable = new System.Collections.Generic.Dictionary<string, TableEntry>();

			foreach (KeyValuePair<string, TableEntry> pair in ttp.TableDirectory)
			{
				if (pair.Value != null)
				{
                    this.fontTable[pair.Key] = pair.Value;

					allTableNames.Add(pair.Key);

					if (Array.IndexOf(this.subsettableNames, pair.Key) >= 0)
					{
						requiredTableNames.Add(pair.Key);
					}
				}
			}

			this.orderedTableNames = allTableNames.ToArray();

			// Replaces the full list of wanted tags with those present, in the font's directory
			// order.
			this.subsettableNames = requiredTableNames.ToArray();

			this.indexToLocFormat = ttp.HeadTable.IndexToLocFormat;

			this.numberOfGlyphs = (int)ttp.MaxpTable.NumGlyphs;

			this.usedGlyphs = usedGlyphs;

			// Subsetting is on by default; GetSubsetPackage turns it off for CFF fonts.
			this.buildSubset = true;
		}

		internal bool BuildSubset
		{
			get { return this.buildSubset; }
			set { this.buildSubset = value; }
		}

		internal byte[] CIDSet
		{
			get { return this.cidSet; }
		}

		private void CopyIfExisting(string name, TrueTypeFontParser ttp)
		{
			if (ttp.TableDirectory.ContainsKey(name))
			{
                this.fontTable[name] = ttp.TableDirectory[name];
			}
		}

		/// <summary>
		/// Writes the low 16 bits big-endian.
		/// </summary>
		private void WriteInt16(MemoryStream Out, int x)
		{
			Out.WriteByte((byte)(x >> 8));
			Out.WriteByte((byte)(x));
		}

		private void WriteInt32(MemoryStream Out, int x)
		{
			Out.WriteByte((byte)(x >> 24));
			Out.WriteByte((byte)(x >> 16));
			Out.WriteByte((byte)(x >> 8));
			Out.WriteByte((byte)(x));
		}

		private void WriteString(MemoryStream Out, String x)
		{
			byte[] outStr = Encoding.GetEncoding("windows-1252").GetBytes(x);

			Out.Write(outStr, 0, outStr.Length);
		}

		/// <summary>
		/// Sums the table as big-endian 32-bit words by adding each byte column separately and
		/// shifting at the end; int arithmetic wraps, giving the sum modulo 2^32.
		/// </summary>
		private int GetCheckSum(byte[] b)
		{	// calculates the checksum of given table
			int len = b.Length / 4;
			int v0 = 0, v1 = 0, v2 = 0, v3 = 0;
			int sum;
			int p = 0;

			for (int i = 0; i < len; i++)
			{
				v3 += (b[p++] & 0xff);
				v2 += (b[p++] & 0xff);
				v1 += (b[p++] & 0xff);
				v0 += (b[p++] & 0xff);
			}

			sum = v0 + (v1 << 8) + (v2 << 16) + (v3 << 24);
			return sum;
		}

		// Loca Table
		private int[] ReadLocaTable()
		{
			// Glyph g spans loca[g] to loca[g + 1], so n glyphs need n + 1 offsets.
			int numberOfOffsets = numberOfGlyphs + 1;

			int[] locaOffsets = new int[numberOfOffsets];

			byte[] locaTable = fontTable["loca"].Data;

			if (indexToLocFormat == 0)
				for (int i = 0; i < numberOfOffsets; i++)
					locaOffsets[i] = ((locaTable[2 * i] << 8) + locaTable[2 * i + 1]) * 2;
			else if (indexToLocFormat == 1)
				for (int i = 0; i < numberOfOffsets; i++)
					locaOffsets[i] = (locaTable[4 * i] << 24) +
						(locaTable[4 * i + 1] << 16) +
						(locaTable[4 * i + 2] << 8) +
						(locaTable[4 * i + 3]);

			return locaOffsets;
		}

		private void CheckGlyphComponents(int[] locaOffsets)
		{
			byte[] glyfTable = fontTable["glyf"].Data;

			int[] glyphsUsed = new int[usedGlyphs.Count];

			// Works on a copy of the keys, because the recursive walk adds to usedGlyphs and would
			// otherwise change the collection being enumerated.
			usedGlyphs.Keys.CopyTo(glyphsUsed, 0);

			for (int i = 0; i < glyphsUsed.Length; i++)
			{
				CheckGlyphComponents(glyphsUsed[i], glyfTable, locaOffsets);
			}
		}

		private void CheckGlyphComponents(int glyphOffset, byte[] glyfTable, int[] locaOffsets)
		{
			if (glyphOffset == -1)
				return; // not present - no data (e.g 0020 for some fonts)

			int start = locaOffsets[glyphOffset], next = locaOffsets[glyphOffset + 1];

			// Equal offsets mean the glyph has no outline data.
			if (start == next)
				return;

			int pos = start;

			int numberOfCountours = (short)((glyfTable[pos] << 8) + glyfTable[pos + 1]);

			// A non-negative contour count marks a simple glyph with no components.
			if (numberOfCountours >= 0)
				return;

			pos = pos + 2 + 8; // skip number of contours and bounding box

			while (true)
			{
				int flags = (ushort)((glyfTable[pos] << 8) + glyfTable[pos + 1]);

				pos = pos + 2;

				// componentGlyph
				int ix = (ushort)((glyfTable[pos] << 8) + glyfTable[pos + 1]);

				pos = pos + 2;

				// Components are added to usedGlyphs and walked in turn here, so nested
				// composites add every level.
				if (!usedGlyphs.ContainsKey(ix))
				{
					usedGlyphs.Add(ix, ' ');
					CheckGlyphComponents(ix, glyfTable, locaOffsets);
				}

				// A component without MORE_COMPONENTS ends the glyph's list.
				if ((flags & MORE_COMPONENTS) == 0)
					return;

				int skip;

				// The arguments and optional transform are skipped to reach the next component's
				// flags; word arguments with one scale skip 4 + 2 = 6 bytes.
				if ((flags & ARG_1_AND_2_ARE_WORDS) != 0)
					skip = 4; // args are words
				else
					skip = 2; // args are bytes

				if ((flags & WE_HAVE_A_SCALE) != 0)
					skip += 2; // we have scale
				else if ((flags & WE_HAVE_AN_X_AND_Y_SCALE) != 0)
					skip += 4; // we have xy scale

				if ((flags & WE_HAVE_A_TWO_BY_TWO) != 0)
					skip += 8; // we have 2by2

				pos += skip;
			}
		}

		private void MapFontTables()
		{
			// The new loca keeps one entry per original glyph so that glyph ids stay unchanged.
			int[] newLocaOffsets = new int[numberOfGlyphs + 1];

			int[] oldLocaOffsets = ReadLocaTable();

			// check for compound glyph components
			CheckGlyphComponents(oldLocaOffsets);

			// sort used glyphs

			int[] glyphsUsed = new int[usedGlyphs.Count];

			usedGlyphs.Keys.CopyTo(glyphsUsed, 0);

			// Sorting lets the loop below merge the used list with the glyph ids in one pass.
			System.Array.Sort(glyphsUsed);

			// mark used glyphs in the CIDSet
            buildSubden(glyphsUsed);

			// construct new glyf and loca table
			byte[] glyfTable = fontTable["glyf"].Data;

			MemoryStream glyfStream = new MemoryStream();

			int length = 0;

			int i = 0, j = 0;

			// Unused glyphs get a zero-length entry; with glyphs 0 and 2 used and lengths 10, 20,
			// 30, the new offsets are 0, 10, 10, 40.
			while (i < newLocaOffsets.Length)
			{
				newLocaOffsets[i] = length;

				while (j < glyphsUsed.Length && glyphsUsed[j] < i)
					++j;

				if (j < glyphsUsed.Length && glyphsUsed[j] == i)
				{
					++j;

					int start = oldLocaOffsets[i], next = oldLocaOffsets[i + 1], len = next - start;

					if (len > 0)
					{
						glyfStream.Write(glyfTable, start, len);
						length += len;
					}
				}
				++i;
			}

			// store glyf table
			this.newGlyfTable = glyfStream.ToArray();

			glyfStream.Close();

			glyfStream = null;

			// store loca table
			MemoryStream locaStream = new MemoryStream();

			for (int k = 0; k < newLocaOffsets.Length; ++k)
			{
				if (indexToLocFormat == 0)
				{
					// Format 0 source offsets are all even, so the copied lengths keep new offsets
					// even and halving is exact.
					WriteInt16(locaStream, newLocaOffsets[k] / 2);
				}
				else
				{ // loca.Format == 1
					WriteInt32(locaStream, newLocaOffsets[k]);
				}
			}

			this.newLocaTable = locaStream.ToArray();

			locaStream.Close();

			locaStream = null;
		}

        private void buildSubden(int[] glyphsUsed)
        {
            // One bit per glyph, highest bit first: 10 glyphs need 2 bytes, and glyph 10 sets 0x20
            // in byte 1.
            int cidOneByteByteCount = ((int)this.numberOfGlyphs + 7) / 8;

            this.cidSet = new byte[cidOneByteByteCount];

            for (int i = 0; i < glyphsUsed.Length; i++)
            {
                // in subset table

                this.cidSet[glyphsUsed[i] / 8] |= (byte)(0x80 >> (glyphsUsed[i] % 8));
            }
        }

		private void WriteFontHeader(MemoryStream stm)
		{
			if (fontTable.ContainsKey("CFF "))
				WriteInt32(stm, 0x4F54544F);
			else
				WriteInt32(stm, 0x00010000);

			// Must match the list WriteTableDirectory and WriteGlyphData walk, since
			// GetSubsetPackage sets buildSubset before all three run.
			int numberOfTables = buildSubset ? subsettableNames.Length : orderedTableNames.Length;

			WriteInt16(stm, numberOfTables);

			// The table gives the largest power-of-two exponent not above the count; for 10 tables
			// the selector is 3, giving a search range of 128 and a range shift of (10 - 8) * 16 =
			// 32.
			int selector = requiredTablesIndexes[numberOfTables];

			WriteInt16(stm, (1 << selector) * 16);
			WriteInt16(stm, selector);
			WriteInt16(stm, (numberOfTables - (1 << selector)) * 16);
		}

		private void WriteTableDirectory(MemoryStream stm)
		{	// directory entries must be sorted

			int tableOffset = 0;

			int tableLength = 0;

			string[] tableNames = buildSubset ? subsettableNames : orderedTableNames;

			// Table data starts after the 12-byte header and one 16-byte entry per table.
			int offset = 16 * tableNames.Length + 12;

			foreach (string name in tableNames)
			{
				TableEntry tableEntry = fontTable[name];

				if (tableEntry != null)
				{
					WriteString(stm, name);

					// With subsetting on, glyf and loca are described by the rebuilt arrays, so
					// MapFontTables must already have run.
					if (name.Equals("glyf") && buildSubset)
					{
						WriteInt32(stm, GetCheckSum(newGlyfTable));

						tableOffset = newGlyfTable.Length;
					}
					else if (name.Equals("loca") && buildSubset)
					{
						WriteInt32(stm, GetCheckSum(newLocaTable));

						tableOffset = newLocaTable.Length;
					}
					else
					{
						int checkSum = (int)tableEntry.CheckSum;

						// A stored checksum of zero is recomputed from the table data.
						if (checkSum == 0)
							checkSum = GetCheckSum(tableEntry.Data);

						WriteInt32(stm, checkSum);

						tableOffset = (int)tableEntry.Length;
					}

					WriteInt32(stm, offset);
					WriteInt32(stm, tableOffset);

					tableLength = tableOffset;

					// add 0s if table is not a multiple of 4 bytes
					offset += (tableLength + 3) & (~3);
				}
			}
		}

		private void WriteGlyphData(MemoryStream
		stm)
		{
			// Uses the same list and order as the directory, so each table lands at the offset
			// recorded for it.
			string[] names = buildSubset ? subsettableNames : orderedTableNames;

			foreach (string name in names)
			{
				TableEntry tableEntry = fontTable[name];

				if (tableEntry != null)
				{
					if (name.Equals("glyf") && buildSubset)
						stm.Write(newGlyfTable, 0, newGlyfTable.Length);
					else if (name.Equals("loca") && buildSubset)
						stm.Write(newLocaTable, 0, newLocaTable.Length);
					else
						stm.Write(tableEntry.Data, 0, tableEntry.Data.Length);

					// add 0s if table is not a multiple of 4 bytes
					int l = (int)(stm.Position + 3) & (~3);

					l -= (int)(stm.Position);

					for (int i = 0; i < l; ++i)
					{
						stm.WriteByte(0x00);
					}
				}
			}
		}

		internal byte[] GetSubsetPackage()
		{
			byte[] subset = null;

			MemoryStream stm = new MemoryStream();

			// Fonts with a CFF table are always copied whole.
			if (fontTable.ContainsKey("CFF "))
				buildSubset = false;

			// Must run before the header and directory are written, since both read the rebuilt
			// tables.
			if (buildSubset)
				MapFontTables();

			WriteFontHeader(stm);

			WriteTableDirectory(stm);

			WriteGlyphData(stm);

			// turn memory stream to bytes
			subset = stm.ToArray();

			stm.Close();

			return subset;
		}
	}
}
