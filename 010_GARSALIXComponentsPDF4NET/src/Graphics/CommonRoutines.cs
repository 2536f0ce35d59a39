/*
 * Helpers for placing and laying out text: GetTextRenderingMode picks a fill/stroke mode from a
 * pen and a brush; AdjustTextPosition turns an alignment into horizontal and vertical offsets and
 * hands them to TranslatePosition, which routes the shifted point through
 * PdfContent.ContentStreamWriter.RotatePoint. SplitTextLines breaks a string into width-limited
 * lines with the font's GetFittedTextLength. ClipTextLines takes such a line list and keeps the
 * lines that fit a given height for the chosen alignment, returning the first baseline through
 * firstY. All members are static and share no state.
 */
using System;
using System.Collections.Generic;
using System.Text;

using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;
using GARSALIX.Components.PDF4NET.Graphics.Fonts;

namespace GARSALIX.Components.PDF4NET.Graphics
{
	internal class CommonRoutines
	{

		/// <summary>
		/// Gets the text rendering mode for the given pen and brush
		/// </summary>
		/// <returns>2 for fill and stroke, 1 for stroke, 0 for fill, 3 for none.</returns>
		internal static int GetTextRenderingMode( PDFPen pen, PDFBrush brush )
		{
    // Starts at 3 (no fill, no stroke). The pen-and-brush case is tested first, so having both
    // gives 2. A pen or brush whose Color is null counts as absent.
    int num = 3;
    if ( pen != null && pen.Color != null && brush != null && brush.Color != null )
        num = 2;
    else if ( pen != null && pen.Color != null )
        num = 1;
    else if ( brush != null && brush.Color != null )
        num = 0;
    return num;
		}

		internal static void AdjustTextPosition(string arg , PDFFontBase font, PDFTextAlign textAlign, ref double x, ref double y, double baseAngle, GARSALIX.Components.PDF4NET.Graphics.Barcodes.HorizontalDirection writingMode, GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection verticalAlign )
		{
			// get the text width
			double textLength = font.MeasureString(arg) ;
			// Measures the string with the font and then uses the width-based overload.
			AdjustTextPosition(textLength, font, textAlign, ref x, ref y, baseAngle, writingMode, verticalAlign);
		}

		internal static void AdjustTextPosition(double arg , PDFFontBase font, PDFTextAlign textAlign, ref double x, ref double y, double baseAngle, GARSALIX.Components.PDF4NET.Graphics.Barcodes.HorizontalDirection writingMode, GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection verticalAlign )
		{
			// The flags are tested in sequence and a later match overwrites an earlier height. For
			// example, Top together with Bottom ends with height 0. The sign of each vertical
			// offset follows verticalAlign: positive for TopToBottom, negative otherwise.
			double width = 0;
			double height = 0;
			if ((textAlign & PDFTextAlign.Top) == PDFTextAlign.Top)
				height = verticalAlign == GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection.TopToBottom ? font.AbsoluteHeight :- font.AbsoluteHeight;

			if ((textAlign & PDFTextAlign.Middle) == PDFTextAlign.Middle)
				height = verticalAlign == GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection.TopToBottom ? font.AbsoluteHeight / 2 :- font.AbsoluteHeight / 2;

			if ((textAlign & PDFTextAlign.Bottom) == PDFTextAlign.Bottom)
				height = 0;

			// The offset is 1.2 × Descent × Size / 1000. For example, Descent 200 at size 10 gives
			// 2.4.
			if ((textAlign & PDFTextAlign.BorderBottom) == PDFTextAlign.BorderBottom)
				height = verticalAlign == GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection.TopToBottom ? 1.2 * font.Metrics.Descent * font.Size / 1000 :-1.2 * font.Metrics.Descent * font.Size / 1000;

			if ((textAlign & PDFTextAlign.BorderCenter ) == PDFTextAlign.BorderCenter)
				height = verticalAlign == GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection.TopToBottom ? (font.AbsoluteHeight + font.Metrics.Descent * font.Size / 1000) / 2 :-(font.AbsoluteHeight + font.Metrics.Descent * font.Size / 1000) / 2;

			// arg is the text width. With arg 100, Center gives width 50 and Right gives 100, so
			// the text starts that far to the left of x before rotation.
			if ((textAlign & PDFTextAlign.Left ) == PDFTextAlign.Left)
				width = 0;

			if ((textAlign & PDFTextAlign.Center ) == PDFTextAlign.Center)
				width = arg / 2;

			if ((textAlign & PDFTextAlign.Right ) == PDFTextAlign.Right)
				width = arg;


			TranslatePosition( ref x, ref y, width, height, baseAngle, writingMode, verticalAlign );
		}

		internal static void TranslatePosition( ref double x , ref double y , double hOffset , double vOffset , double baseAngle, GARSALIX.Components.PDF4NET.Graphics.Barcodes.HorizontalDirection writingMode, GARSALIX.Components.PDF4NET.Graphics.Barcodes.VerticalDirection verticalAlign )
		{
			// For example, x=10, y=20, hOffset=50, vOffset=12 gives dx=-40 and dy=32. RotatePoint
			// receives both the original and the shifted point for baseAngle, and its result
			// overwrites x and y.
			double dx = x - hOffset;
			double dy = y + vOffset;

			// calculate it according to base angle
			PdfContent.ContentStreamWriter.RotatePoint( x , y , dx, dy , baseAngle , writingMode, verticalAlign, out x , out y );
		}

		
		/// <summary>
		/// calculates text lines
		/// </summary>
		internal static List<string> SplitTextLines( String arg , PDFFontBase font, double realWidth, PDFTextFormatOptions options )
		{
			List<string> result = new List<string>();
			
			int fittedTextLength = 0;
			double textWidth;

			bool isFirstLine = true;

			// Tabs become four spaces and every line break becomes a single '\r'. "\r\n" is
			// replaced before "\n"; in the other order, CRLF would become two breaks.
			StringBuilder builder = new StringBuilder ( arg );

			builder.Replace("\t", "    ");
			builder.Replace("\r\n", "\r");
			builder.Replace("\n", "\r");

			String str = builder.ToString();

			while ( true )
			{
				// The first line, and each line after a '\r', loses FirstLineIndent from the
				// available width. The extra 0.01 tolerates rounding in the width comparison.
				textWidth = isFirstLine ? realWidth - options.FirstLineIndent : realWidth ;
				fittedTextLength = font.GetFittedTextLength ( str, textWidth + 0.01f, options );
				// A return of 0 ends the split. A negative return is used by its absolute value as
				// the fitted length.
				if ( fittedTextLength ==0 ) break;

				if ( fittedTextLength < 0 )
					fittedTextLength = -fittedTextLength ;

				String line = str.Substring ( 0 , fittedTextLength);
				result.Add(line);

				// check if it is finished with newline
				char lastchr = line[line.Length -1];
				if ( lastchr == '\r')
					isFirstLine = true;
				else
					isFirstLine = false;

				// Stops once the rest of the text fits on one line; otherwise the loop continues
				// with the remainder.
				if ( fittedTextLength == str.Length ) break;

				// continue with next text part
				str = str.Substring ( fittedTextLength );				
			}
			return result;
		}

		/// <summary>
		/// this method clips list which is too large to be shown in the rectangle
		/// </summary>
		internal static List<string> ClipTextLines( List<string> textLines , double realHeight , PDFFontBase font, PDFTextFormatOptions options, out double firstY )
		{
			// firstY stays NaN unless an alignment block sets it. Each alignment flag present in
			// options.Align runs its own block over all of textLines, adding to the same result
			// list.
			firstY = double.NaN;

			double textHeight = font.Height;

			List<string> result = new List<string>();

			// Top: the first baseline sits at AbsoluteHeight. y tracks the top of the next line
			// and advances by Height + LineSpacing per line.
			if ((options.Align & PDFTextAlign.Top) == PDFTextAlign.Top)
			{
				firstY = font.AbsoluteHeight;

				// get remaining part
				double y = 0; 
				for ( int i = 0; i < textLines.Count; i++ )
				{
					switch ( options.ClipText ) 
					{
						// ClipGlyphs adds a line before testing overflow, so a partly visible line
						// is kept. With realHeight 30, Height 12 and spacing 0, it keeps 3 lines;
						// ClipWords keeps only 2.
						case PDFClipText.ClipGlyphs: 
							result.Add(textLines[i]);
							
							// This means we have calculated fittedText incorrectly
							// shouldn't be in this situation but in order not to crash
							if ( y+ textHeight > realHeight )
							{
								// Setting i to Count ends the for loop; the break only leaves the
								// switch.
								i = textLines.Count;
								break;
							}
							else
								y += textHeight + options.LineSpacing;

							break;

						case PDFClipText.ClipWords:
							if (y + textHeight > realHeight)
							{
								i = textLines.Count;
								break;
							}
							result.Add(textLines[i]);
							y += textHeight + options.LineSpacing;
							break;

						case PDFClipText.ClipNone:
							result.Add(textLines[i]);
							break;
					}
				}
			}

			// set center align If there are lines remaining
			if ((options.Align & PDFTextAlign.Middle) == PDFTextAlign.Middle)
			{
				// The block height is AbsoluteHeight for the first line plus (n-1) × (Height +
				// LineSpacing). movedHeight is its centered top offset. With realHeight 30, 3
				// lines, AbsoluteHeight 10, Height 12 and spacing 0: allLines is 34 and
				// movedHeight is -2.
				double allLines = font.AbsoluteHeight + (textLines.Count - 1) * textHeight + (textLines.Count - 1) * options.LineSpacing;

				double movedHeight = (realHeight - allLines) / 2;

				for (int i = 0; i < textLines.Count; i++)
				{
					switch ( options.ClipText ) 
					{
						case PDFClipText.ClipGlyphs: 
							// Under ClipGlyphs, lines lying wholly above the top are skipped. The
							// first line kept fixes firstY.
							if (movedHeight+ textHeight  > 0)
							{
								if ( double.IsNaN(firstY))
									firstY = movedHeight + font.AbsoluteHeight;
								result.Add(textLines[i]);
							}

							if ( movedHeight+ textHeight > realHeight ) 
							{
								i = textLines.Count;
								break;
							}
							else
								movedHeight += textHeight + options.LineSpacing;
							break;

						case PDFClipText.ClipWords:
							// ClipWords keeps a line only once its bottom passes AbsoluteHeight.
							// On overflow, the very first line is still kept if its baseline fits
							// within realHeight.
							if (movedHeight + textHeight > font.AbsoluteHeight)
							{
								if ( double.IsNaN(firstY))
									firstY = movedHeight + font.AbsoluteHeight;
								if (movedHeight + textHeight > realHeight) 
								{
									if ( i == 0 && movedHeight + font.AbsoluteHeight <= realHeight )
										result.Add( textLines[i] ) ;

									i = textLines.Count;
									break;
								}
								result.Add(textLines[i]);
							}
							movedHeight += textHeight + options.LineSpacing;
							break;

						case PDFClipText.ClipNone:
							if ( double.IsNaN(firstY))
								firstY = movedHeight + font.AbsoluteHeight;
							result.Add(textLines[i]);
							break;
					}
				}
			}

			// set middle align
			if ((options.Align & PDFTextAlign.BorderCenter) == PDFTextAlign.BorderCenter)
			{
				// This reassigns the shared textHeight to (Ascent - Descent) × Size / 1000. The
				// Bottom and BorderBottom blocks below then use this value if their flags are also
				// set.
				textHeight = (font.Metrics.Ascent - font.Metrics.Descent) * font.Size / 1000;

				// Every line counts at this full height, so the block is centered by
				// ascent-to-descent extent.
				double allLines = textLines.Count * textHeight + (textLines.Count - 1) * options.LineSpacing;

				double movedHeight = (realHeight - allLines) / 2;

				for (int i = 0; i < textLines.Count; i++)
				{
					switch ( options.ClipText ) 
					{
						case PDFClipText.ClipGlyphs: 
							if (movedHeight + textHeight > 0)
							{
								if ( double.IsNaN(firstY))
									firstY = movedHeight + font.AbsoluteHeight;
								result.Add(textLines[i]);
							}

							if ( movedHeight + textHeight > realHeight ) 
							{
								i = textLines.Count;
								break;
							}
							else
								movedHeight += textHeight + options.LineSpacing;
							break;

						case PDFClipText.ClipWords:
							if (movedHeight + textHeight > font.AbsoluteHeight)
							{
								if ( double.IsNaN(firstY))
									firstY = movedHeight + font.AbsoluteHeight;
								if (movedHeight + textHeight > realHeight) 
								{
									if ( i == 0 && movedHeight + font.AbsoluteHeight <= realHeight )
										result.Add( textLines[i] ) ;

									i = textLines.Count;
									break;
								}
								result.Add(textLines[i]);
							}
							movedHeight += textHeight + options.LineSpacing;
							break;

						case PDFClipText.ClipNone:
							if ( double.IsNaN(firstY))
								firstY = movedHeight + font.AbsoluteHeight;
							result.Add(textLines[i]);
							break;
					}
				}
			}

			// set Bottom align
			if ((options.Align & PDFTextAlign.Bottom) == PDFTextAlign.Bottom)
			{
				// Bottom: lines are walked from last to first and inserted at index 0, so the
				// original order is kept. lastHeight is the bottom of the space still free.
				double lastHeight = realHeight;

				for (int i = textLines.Count - 1; i >= 0; i--)
				{
					switch ( options.ClipText ) 
					{
						case PDFClipText.ClipGlyphs: 
							// ClipGlyphs keeps lines while any space is left. firstY adds back the
							// last step, so it equals the baseline of the topmost kept line.
							// Setting i to -1 ends the loop.
							if (lastHeight > 0)
							{
								result.Insert(0, textLines[i]);
								lastHeight -= textHeight + options.LineSpacing;
								if ( i == 0 )
									firstY = lastHeight + textHeight + options.LineSpacing;
							}
							else 
							{
								firstY = lastHeight + textHeight + options.LineSpacing;
								i = -1;
							}
							break;

						case PDFClipText.ClipWords:
							// ClipWords needs a full AbsoluteHeight above lastHeight before it
							// keeps a line.
							if (lastHeight - font.AbsoluteHeight> 0)
							{
								result.Insert(0, textLines[i]);
								lastHeight -= textHeight + options.LineSpacing;
								if ( i == 0 )
									firstY = lastHeight + textHeight + options.LineSpacing;
							}
							else 
							{
								firstY = lastHeight + textHeight + options.LineSpacing;
								i = -1;
							}
							break;

						case PDFClipText.ClipNone:
							// ClipNone keeps every line. firstY becomes whatever lastHeight is
							// when the first line is reached.
							if ( i == 0 )
								firstY =  lastHeight;
							result.Insert(0, textLines[i]);
							lastHeight -= textHeight + options.LineSpacing;
							break;

					}
				}
			}

			// set large Bottom align
			if ((options.Align & PDFTextAlign.BorderBottom ) == PDFTextAlign.BorderBottom)
			{    
				// Same walk as Bottom, but each firstY also adds 1.2 × Descent × Size / 1000. This
				// is the same offset AdjustTextPosition uses for BorderBottom.
				double lastHeight = realHeight;
				for (int i = textLines.Count-1; i >= 0; i--)
				{
					switch ( options.ClipText ) 
					{
						case PDFClipText.ClipGlyphs: 
							if (lastHeight > 0)
							{
								result.Insert(0, textLines[i]);
								lastHeight -= textHeight + options.LineSpacing ;
								if ( i == 0 )
									firstY = lastHeight + textHeight + options.LineSpacing  + 1.2 * font.Metrics.Descent * font.Size / 1000  ;
							}
							else 
							{
								firstY = lastHeight + textHeight + options.LineSpacing  + 1.2 * font.Metrics.Descent * font.Size / 1000 ;
								i = -1;
							}
							break;

						case PDFClipText.ClipWords:
							if (lastHeight - font.AbsoluteHeight > 0)
							{
								result.Insert(0, textLines[i]);
								lastHeight -= textHeight + options.LineSpacing;
								if ( i == 0 )
									firstY = lastHeight + textHeight + options.LineSpacing + 1.2 * font.Metrics.Descent * font.Size / 1000 ;
							}
							else 
							{
								firstY = lastHeight + textHeight + options.LineSpacing + 1.2 * font.Metrics.Descent * font.Size / 1000 ;
								i = -1;
							}
							break;

						case PDFClipText.ClipNone:
							if ( i == 0 )
								firstY = lastHeight + 1.2 * font.Metrics.Descent * font.Size / 1000 ;
							result.Insert(0, textLines[i]);
							lastHeight -= textHeight + options.LineSpacing;
							break;

					}

				}
			}
			
			return result;
		}

		/// <summary>
		/// Get the number of specified chars in provided string
		/// </summary>
		internal static int CountChar( string s , char c )
		{
			// A null string yields 0.
			int count = 0;

			if ( s != null )
			{
				for ( int i = 0 ; i < s.Length ; i++ )
				{
					if ( s[i] == c )
						count ++;
				}
			}

			return count;
		}
	}
}
