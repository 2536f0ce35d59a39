/*
 * Groups the fields of a TrueType cmap subtable as public 16-bit integers plus a byte character
 * table.
 */
namespace GARSALIX.Components.PDF4NET
{
    #region Using Directives

    using System;

    using GARSALIX.Components.PDF4NET.Graphics.Fonts;

    #endregion	

    struct TrueTypeCmapSubtable
    {
		public UInt16 beginnningIndex;
		/// <summary>
		/// Null in a default instance, while the numeric fields start at zero.
		/// </summary>
		public byte[] characterTable;
		public UInt16 endIndex;
		public UInt16 firstCode;
		public UInt16 entryCount;
		public UInt16 segmentCount;
		public Int16 delta;
		public Int16 rangeOffset;
		public Int16 glyphIndexArray;
		public Int16 length;
		public Int16 language;
		public Int16 searchRange;
		public Int16 rangeShift;
    }
}
