using System;
using System.Drawing;

using GARSALIX.Components.PDF4NET;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    /// <summary>
    /// PDF417 data compaction mode
    /// </summary>
    public enum PDF417DataCompactionMode
    {
        /// <summary>
        /// Text data compaction mode
        /// </summary>
        Text,
        /// <summary>
        /// Numeric data compaction mode
        /// </summary>
        Numeric,
        /// <summary>
        /// Byte data compaction mode
        /// </summary>
        Byte
    };
}
