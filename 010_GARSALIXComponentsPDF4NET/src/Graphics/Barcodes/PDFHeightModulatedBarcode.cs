/*
 * Draws height-modulated barcodes, where each bar has a fixed width and its data lies in the bar's
 * vertical extent and position. Render gets the symbol string and barcode text from the base
 * class, then works out the bar area from Height, the quiet zones and the optional text line. It
 * hands each symbol to DrawSymbol, which fills one rectangle per bar and returns the width used,
 * so Render can move left to right. Initialize only turns the checksum on; the symbol table itself
 * has to be filled elsewhere.
 */
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Graphics;
using BarSymbol = GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common.BarcodeSymbol;
using HeightModulatedBarSymbol = GARSALIX.Components.PDF4NET.Graphics.Barcodes.Common.HeightModulatedBarcodeSymbol;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
	/// <summary>
	///		An abstract class defining common properties of height-modulated barcodes.
	/// </summary>
	public abstract class PDFHeightModulatedBarcode : PDFUnidimensionalBarcode
	{
		#region Constructors
		/// <summary>
		///		Default constructor.
		/// </summary>
		public PDFHeightModulatedBarcode() :
			base() {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFHeightModulatedBarcode(string data, double left, double top) :
			base(data, left, top) {}

		/// <summary>
		///		Constructor.
		/// </summary>
		public PDFHeightModulatedBarcode(string data) :
			this(data, 0, 0) {}
		#endregion

		#region Overriden / abstract methods
		/// <summary>
		///		Initializes global variables.
		/// </summary>
		protected override void Initialize()
		{
			this.enableCheckSum = true;
		}

		/// <summary>
		///		Renders the barcode.
		/// </summary>
		protected internal override void Render()
		{
			// first, draw barcode symbols
			string symbols = GetBarcodeSymbols();
			// A zero width means no symbols can be measured, so nothing is drawn, not even the
			// background.
			double barcodeWidth = GetBarcodeWidth();

			if (barcodeWidth == 0)
				return; // nothing to do

			double textWidth = 0;
			double fontSize = 0;
			double barHeight = Height;

			// The bars get the full Height less the top and bottom quiet zones, each of which is a
			// multiple of xDimension.
			double availbarHeight = barHeight - (topQuietZone + bottomQuietZone) * this.xDimension;

			double availWidth = Width;
			double top = this.top + this.topQuietZone*this.xDimension;

			// get substring
			string barcodeText = GetBarcodeText();

			// draw the actual barcode text
			if (this.dataDisplayLocation != BarcodeTextLocation.None)
			{
				textWidth = this.font.MeasureString(barcodeText);
				fontSize = this.font.Size;
				// When text is shown, one font line plus one unit of spacing is taken from the bar
				// height. With Height 50, quiet zones of 0 and font size 8, this leaves 41 for the
				// bars.
				availbarHeight = availbarHeight - fontSize - 1;
				if ((this.dataDisplayLocation == BarcodeTextLocation.Above) ||
					(this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded))
				{
					// For text above the bars, the bars start below the font line, measured from
					// this.top.
					top = this.top + fontSize + 1;
				}
			}

			if (this.backColor != null)
				graphics.FillRect(this.left, this.top, availWidth, barHeight, this.backColor);

			// Symbol positions are offsets from this.left, because DrawSymbol adds this.left
			// itself.
			double currentLeftValue = this.leftQuietZone*this.xDimension;
			for (int i=0; i < symbols.Length; i++)
			{
				double barWidth = DrawSymbol(symbols[i], currentLeftValue, top, availbarHeight, this.xDimension);
				// Each symbol advances by its own width plus the intercharacter gap, scaled by
				// xDimension.
				currentLeftValue = currentLeftValue + barWidth + this.intercharacterGapSize*this.xDimension;
			}

			if (this.dataDisplayLocation != BarcodeTextLocation.None)
			{
				PDFTextAlign t = (this.dataDisplayLocation == BarcodeTextLocation.Above ||
					this.dataDisplayLocation == BarcodeTextLocation.AboveEmbedded) ?
					PDFTextAlign.TopCenter : PDFTextAlign.BottomCenter;
				// The text box spans the whole width and the bar area inside the quiet zones, and
				// the text is centered horizontally in it.
				graphics.WriteString(barcodeText,this.font,this.left,this.top+this.topQuietZone*this.xDimension,
					this.Width,barHeight - (topQuietZone + bottomQuietZone) * this.xDimension, textWidth, t, this.textColor,
					this.backColor);
			}
		}

		internal override double DrawSymbol(char ch, double currentLeft,double top,double height,double xDimension)
		{
			HeightModulatedBarSymbol symbol = (HeightModulatedBarSymbol) this.barcodeSymbols[ch];
			double lStart = currentLeft;
			// currentLeft becomes an absolute x here, and the return value subtracts this.left and
			// the start offset again.
			currentLeft = this.left + currentLeft;

			if (symbol != null)
			{
				BarSymbol bar = (BarSymbol) symbol;
				// Each Bars entry is a height code, not a width: 1 is the lower half, 2 is full
				// height, 3 is the upper 62.5%, 0 is a 25% band in the middle, and 6 is the middle
				// and lower 62.5%. Any other code draws nothing but still takes up space.
				for (int i=0; i < bar.Bars.Length; i++)
				{	
					// lower half
					if (bar.Bars[i] == 1)
						graphics.FillRect(currentLeft + barWidthReduction/2,top+height/2,
							xDimension-barWidthReduction,height/2, this.barColor);
					// full height
					if (bar.Bars[i] == 2)
						graphics.FillRect(currentLeft+barWidthReduction/2, top, 
							xDimension-barWidthReduction, height, this.barColor);
					// upper part
					if (bar.Bars[i] == 3)
						graphics.FillRect(currentLeft+barWidthReduction/2,top,
							xDimension-barWidthReduction,0.625*height, this.barColor);
					// middle part
					if (bar.Bars[i] == 0)
						graphics.FillRect(currentLeft+barWidthReduction/2,top+0.375*height,
							xDimension-barWidthReduction,0.25*height, this.barColor);
					// middle and lower part
					if (bar.Bars[i] == 6)
						graphics.FillRect(currentLeft+barWidthReduction/2,top+0.375*height,
							xDimension-barWidthReduction,0.625*height, this.barColor);
						
					currentLeft = currentLeft + xDimension;
					// A one-unit gap follows every bar except the last, so four bars at xDimension
					// 1 return 4 + 3 = 7.
					if (i != (bar.Bars.Length - 1))
					{
						currentLeft = currentLeft + xDimension;
					}
				}
			}	
			return(currentLeft - this.left - lStart);
		}
		#endregion
	}
}
