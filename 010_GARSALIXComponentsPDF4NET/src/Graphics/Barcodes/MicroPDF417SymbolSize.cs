namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    /// <summary>
    /// MicroPDF417 barcode symbol size
    /// </summary>
    public enum MicroPDF417SymbolSize
    {
        /// <summary>
        /// Automatically calculate the symbol size
        /// </summary>
        Auto = -1,

        /// <summary>
        /// 11x1 symbol size (17 codewords)
        /// </summary>
        Size11x1=0,
        /// <summary>
        /// 14x1 symbol size (32 codewords)
        /// </summary>
        Size14x1=1,
        /// <summary>
        /// 17x1 symbol size (53 codewords)
        /// </summary>
        Size17x1=2,
        /// <summary>
        /// 20x1 symbol size (78 codewords)
        /// </summary>
        Size20x1=3,
        /// <summary>
        /// 24x1 symbol size (116 codewords)
        /// </summary>
        Size24x1=4,
        /// <summary>
        /// 28x1 symbol size (158 codewords)
        /// </summary>
        Size28x1=5,
        /// <summary>
        /// 8x2 symbol size (23 codewords)
        /// </summary>
        Size8x2=6,
        /// <summary>
        /// 11x2 symbol size (38 codewords)
        /// </summary>
        Size11x2=7,
        /// <summary>
        /// 14x2 symbol size (64 codewords)
        /// </summary>
        Size14x2=8,
        /// <summary>
        /// 17x2 symbol size (106 codewords)
        /// </summary>
        Size17x2=9,
        /// <summary>
        /// 20x2 symbol size (155 codewords)
        /// </summary>
        Size20x2=10,
        /// <summary>
        /// 23x2 symbol size (195 codewords)
        /// </summary>
        Size23x2=11,
        /// <summary>
        /// 26x2 symbol size (296 codewords)
        /// </summary>
        Size26x2=12,
        /// <summary>
        /// 6x3 symbol size (15 codewords)
        /// </summary>
        Size6x3=13,
        /// <summary>
        /// 8x3 symbol size (28 codewords)
        /// </summary>
        Size8x3=14,
        /// <summary>
        /// 10x3 symbol size (44 codewords)
        /// </summary>
        Size10x3=15,
        /// <summary>
        /// 12x3 symbol size (61 codewords)
        /// </summary>
        Size12x3=16,
        /// <summary>
        /// 15x3 symbol size (90 codewords)
        /// </summary>
        Size15x3=17,
        /// <summary>
        /// 20x3 symbol size (150 codewords)
        /// </summary>
        Size20x3=18,
        /// <summary>
        /// 26x3 symbol size (210 codewords)
        /// </summary>
        Size26x3=19,
        /// <summary>
        /// 32x3 symbol size (292 codewords)
        /// </summary>
        Size32x3=20,
        /// <summary>
        /// 38x3 symbol size (415 codewords)
        /// </summary>
        Size38x3=21,
        /// <summary>
        /// 44x3 symbol size (560 codewords)
        /// </summary>
        Size44x3=22,
        /// <summary>
        /// 4x4 symbol size (9 codewords)
        /// </summary>
        Size4x4=23,
        /// <summary>
        /// 6x4 symbol size (20 codewords)
        /// </summary>
        Size6x4=24,
        /// <summary>
        /// 8x4 symbol size (33 codewords)
        /// </summary>
        Size8x4=25,
        /// <summary>
        /// 10x4 symbol size (44 codewords)
        /// </summary>
        Size10x4=26,
        /// <summary>
        /// 12x4 symbol size (62 codewords)
        /// </summary>
        Size12x4=27,
        /// <summary>
        /// 15x4 symbol size (109 codewords)
        /// </summary>
        Size15x4=28,
        /// <summary>
        /// 20x4 symbol size (175 codewords)
        /// </summary>
        Size20x4=29,
        /// <summary>
        /// 26x4 symbol size (245 codewords)
        /// </summary>
        Size26x4=30,
        /// <summary>
        /// 32x4 symbol size (370 codewords)
        /// </summary>
        Size32x4=31,
        /// <summary>
        /// 38x4 symbol size (524 codewords)
        /// </summary>
        Size38x4=32,
        /// <summary>
        /// 44x4 symbol size (684 codewords)
        /// </summary>
        Size44x4=33

    };
}
