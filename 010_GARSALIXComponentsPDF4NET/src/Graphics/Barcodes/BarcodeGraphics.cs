/*
 * Turns barcode drawing calls (line, filled bar, caption text) into calls on a PDFBasicCanvas, so
 * Canvas must be assigned before any of them draws. Lines use a pen 0.3 wide. Bars are filled with
 * no outline. Text is placed at an anchor chosen by alignment, with a background box drawn behind
 * it first.
 */
using GARSALIX.Components.PDF4NET.Graphics;

namespace GARSALIX.Components.PDF4NET.Graphics.Barcodes
{
    internal class BarcodeGraphics
    {
        private PDFBasicCanvas canvas;

        public BarcodeGraphics(){}

        public PDFBasicCanvas Canvas
        {
            get { return canvas; }
            set { canvas = value; }
        }

        public void DrawLine(double x1, double y1, double x2, double y2, PDFColor clr)
        {
            PDFPen pen = new PDFPen(clr, 0.3f);
            canvas.DrawLine(pen, x1, y1, x2, y2);
        }

        public void FillRect(double x, double y, double w, double h, PDFColor clr)
        {
            // Zero-width bars return before any brush is made, so nothing reaches the canvas for
            // them.
            if (w == 0) return;
            PDFBrush br = new PDFBrush(clr);
            canvas.DrawRectangle(null, br, x, y, w, h, 0);
        }

        public void WriteString(string s, GARSALIX.Components.PDF4NET.Graphics.Fonts.PDFFontBase font, double x, double y, double width, double h, double w, PDFTextAlign textalign, PDFColor clr, PDFColor backgroundClr)
        {
            PDFBrush br = new PDFBrush(clr);
            PDFBrush bgbr = null;
            // bgbr stays null when no background colour is given and is still passed to each
            // background DrawRectangle call.
            if (backgroundClr != null) bgbr = new PDFBrush(backgroundClr);

            double fontSize = font.Size;
            // width and h describe the area holding the text, and w is the width of the background
            // box, which is always fontSize tall; for example x=10, width=100, w=40 with TopCenter
            // puts the box at x 40 and the text anchor at x 60.
            if (textalign == PDFTextAlign.TopLeft)
            {
                canvas.DrawRectangle(null, bgbr, x, y, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x, y, 0, textalign);
            }
            // These are separate ifs rather than a switch, but textalign holds one value, so at
            // most one block runs; any alignment outside these nine draws nothing.
            if (textalign == PDFTextAlign.TopCenter)
            {
                canvas.DrawRectangle(null, bgbr, x + width / 2 - w / 2, y, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x + width / 2, y, 0, textalign);
            }
            if (textalign == PDFTextAlign.TopRight)
            {
                canvas.DrawRectangle(null, bgbr, x + width - w, y, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x + width, y, 0, textalign);
            }
            if (textalign == PDFTextAlign.MiddleLeft)
            {
                // Middle alignments centre the fontSize-tall box on y + h/2; with y=0, h=50 and
                // fontSize 10 the box starts at 20.
                canvas.DrawRectangle(null, bgbr, x, y + h / 2 - fontSize / 2, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x, y + h / 2, 0, textalign);
            }
            if (textalign == PDFTextAlign.MiddleCenter)
            {
                canvas.DrawRectangle(null, bgbr, x + width / 2 - w / 2, y + h / 2 - fontSize / 2, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x + width / 2, y + h / 2, 0, textalign);
            }
            if (textalign == PDFTextAlign.MiddleRight)
            {
                canvas.DrawRectangle(null, bgbr, x + width - w, y + h / 2 - fontSize / 2, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x + width, y + h / 2, 0, textalign);
            }
            if (textalign == PDFTextAlign.BottomLeft)
            {
                canvas.DrawRectangle(null, bgbr, x, y + h - fontSize, w, fontSize, 0);
                // Bottom alignments put the box over the last fontSize of the area and the text
                // anchor a tenth of fontSize above the bottom; with y=0, h=50 and fontSize 10 the
                // box starts at 40 and the text at 49.
                canvas.DrawText(s, font, null, br, x, y + h - fontSize * 0.1f, 0, textalign);
            }
            if (textalign == PDFTextAlign.BottomCenter)
            {
                canvas.DrawRectangle(null, bgbr, x + width / 2 - w / 2, y + h - fontSize, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x + width / 2, y + h - fontSize * 0.1f, 0, textalign);
            }
            if (textalign == PDFTextAlign.BottomRight)
            {
                canvas.DrawRectangle(null, bgbr, x + width - w, y + h - fontSize, w, fontSize, 0);
                canvas.DrawText(s, font, null, br, x + width, y + h - fontSize * 0.1f, 0, textalign);
            }
        }
    }
}
