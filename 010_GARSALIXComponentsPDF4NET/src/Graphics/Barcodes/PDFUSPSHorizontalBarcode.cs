/*
 * Draws a barcode of equal horizontal bars stacked from top to bottom, each yDimension long and
 * xDimension thick. GetDataToEncode turns data into one '1' per character after the first. Render
 * then paints one rectangle for each character of the string returned by GetBarcodeSymbols,
 * leaving one bar thickness between bars. Width and height are computed with the axes swapped, so
 * the number of bars drives the height rather than the width.
 */
using GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	/// Represents a USPS horizontal bars barcode.
	/// </summary>
	public class PDFUSPSHorizontalBarcode : PDFUnidimensionalBarcode
	{
        #region Constructors and Initialization
        /// <summary>
		/// Initializes a new instance of the PDFUSPSHorizontalBarcode class.
		/// </summary>
        public PDFUSPSHorizontalBarcode()
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFUSPSHorizontalBarcode class
        /// with the specified data.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        public PDFUSPSHorizontalBarcode(string data)
            : this(data, 0, 0)
        {
        }

        /// <summary>
        /// Initializes a new instance of the PDFUSPSHorizontalBarcode class
        /// with the specified data and position.
        /// </summary>
        /// <param name="data">The data of the barcode.</param>
        /// <param name="left">The left position of the barcode.</param>
        /// <param name="top">The top position of the barcode.</param>
        public PDFUSPSHorizontalBarcode(string data, double left, double top) : this()
		{
            // Data is assigned through the property after this() has run, while left and top are
            // written straight to the fields.
            this.Data = data;
			this.left = left;
			this.top = top;
        }

        /// <summary>
        /// Called from constructors in derived classes to initialize the barcode.
        /// </summary>
        protected override void Initialize()
        {
            // One unit of quiet zone on every side; the drawing code multiplies these by
            // xDimension, so each becomes 9 units here.
            this.leftQuietZone = this.rightQuietZone =
                this.topQuietZone = this.bottomQuietZone = 1;

            this.stopSymbol = 'E';

            this.dataDisplayLocation = BarcodeTextLocation.None;

            this.allowedSymbols = "1";

            this.xDimension = 9;
            this.yDimension = 72;

            this.intercharacterGapSize = 0;

            // Both symbols are registered, but Render draws the same rectangle for any character
            // and never reads these patterns.
            this.barcodeSymbols['1'] = new BarcodeSymbol('1', 1, new byte[] { 1, 1 } );
            this.barcodeSymbols['E'] = new BarcodeSymbol('E', 1, new byte[] { 1 });
        }

        #endregion

        #region public & protected methods

        protected override double GetActualWidth()
        {
            // With the defaults this is 72 + (1 + 1) * 9 = 90; text placed above or below adds the
            // font size when a font is set.
            double width = this.yDimension
                + (this.topQuietZone + this.bottomQuietZone) * this.xDimension;

            if (this.dataDisplayLocation == BarcodeTextLocation.Above ||
                this.dataDisplayLocation == BarcodeTextLocation.Below)
            {
                if (this.font != null)
                {
                    width += this.font.Size;
                }
            }

            return width;
        }

        protected override double GetActualHeight()
        {
            // The height is GetBarcodeWidth() scaled by xDimension, because the bars are laid out
            // down the page rather than across it.
            return this.GetBarcodeWidth() * this.xDimension;
        }

        protected internal override void Render()
        {
            string barSyms = GetBarcodeSymbols();
            double actualWidth = GetActualWidth();

            // A zero width returns before anything is drawn, including the background.
            if (actualWidth == 0)
            {
                return;
            }

            double textWidth = 0;
            double textHeight = 0;
            double barH = this.Height;
            double barW = this.Width;
            double posY = this.top + this.topQuietZone * this.xDimension;

            string text = GetBarcodeText();

            if (this.dataDisplayLocation != BarcodeTextLocation.None)
            {
                textWidth = this.font.MeasureString(text);
                textHeight = this.font.Size;
            }

            if (this.backColor != null)
            {
                graphics.FillRect(left, top,
                    barW, barH, backColor);
            }

            // The bars must fit in the height left after the top and bottom quiet zones; this
            // reduced height also bounds the text box.
            barH -= (this.topQuietZone + this.bottomQuietZone) * this.xDimension;

            if (this.dataDisplayLocation != BarcodeTextLocation.None)
            {
                if (this.dataDisplayLocation == BarcodeTextLocation.Above ||
                    this.dataDisplayLocation == BarcodeTextLocation.Below)
                {
                    if (this.dataDisplayLocation == BarcodeTextLocation.Above)
                    {
                        // Text placed above pushes the first bar down by the font size plus one
                        // unit.
                        posY += textHeight + 1;
                    }
                }
            }

            double posX = left + this.leftQuietZone * this.xDimension;

            for (int i = 0; i < barSyms.Length; i++)
            {
                graphics.FillRect(posX,
                     posY,
                     this.yDimension, this.xDimension, barColor);

                // Advancing by two thicknesses leaves a gap the size of one bar: with xDimension
                // 9, bars start 9, 27 and 45 units below the top.
                posY += 2 * this.xDimension;
            }

            if (this.dataDisplayLocation != BarcodeTextLocation.None)
            {
                // Above and AboveEmbedded align the text to the top of the box; every other
                // location aligns it to the bottom.
                PDFTextAlign textAlign = (PDFTextAlign)(this.dataDisplayLocation == BarcodeTextLocation.Above ||
                    this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded
                    ? PDFTextAlign.CenterTop : PDFTextAlign.CenterBottom);

                graphics.WriteString(text, this.font,
                    left, top + topQuietZone * this.xDimension, actualWidth, barH,
                    textWidth, textAlign, textColor, backColor);
            }
        }
        #endregion

        protected override string GetDataToEncode(string originalData)
        {
            // One '1' for each character after the first: data "11111" yields "1111".
            return "".PadLeft(originalData.Length - 1, '1');
        }
	}
}
