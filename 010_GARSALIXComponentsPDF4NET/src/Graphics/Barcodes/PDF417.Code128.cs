/*
 * Declares the five text compaction submodes, numbered 0 through 4.
 */
using System;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    enum TextCompactionSubmode
    {
        Alpha = 0,
        Lower = 1,
        Mixed = 2,
        Punctuation = 3,
        Byte = 4
    }
}
