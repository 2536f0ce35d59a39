/*
 * Converts rectangles between PDF user space and a top-left display space that follows the page's
 * /Rotate value, and turns a rectangle about a corner for a given rotation. It also merges two
 * resource dictionaries and embeds the TrueType font programs named in a resource tree.
 * ToDisplayRectangle and ToPdfRectangle mirror each other for /Rotate 0, 90, 180 and 270 (or -90);
 * other values match none of their cases. SubsetFonts handles fonts and then form XObjects,
 * recursing into their /Resources.
 */
using System;
using System.IO;
using System.Text;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET;

namespace PdfLayout
{
    internal class PageGeometry
    {


        /// <summary>
        /// Returns the box of source [minX, minY, maxX, maxY] turned by angle, keeping one corner
        /// fixed; which corner depends on the page rotation. Page rotation 0, angle 90, source [10,
        /// 20, 110, 70] (width 100, height 50) gives [10, 70, 60, 170]: anchored at (minX, maxY),
        /// with width and height swapped.
        /// </summary>
        internal static double[] RotateRectangle(double[] source, int pageRotation, int angle)
        {
            // A page rotation other than 0, 90, 180 or 270 matches no case and returns this
            // all-zero array; unlike the display conversions, -90 is not taken as 270 here.
            double[] rect = new double[4];

            double minX = source[0];
            double minY = source[1];
            double maxX = source[2];
            double maxY = source[3];

            // compute the size of the unrotated rectangle
            double width  = maxX - minX;
            double height = maxY - minY;

            // Check for 0, 90, 180, 270 degrees page rotation cases
            int brt = (int)pageRotation;
            switch ((brt))
            {
                // No Page Rotation
                case 0:
                {
                    switch (angle)
                    {
                        case 0:
                            // Angle 0, like any unlisted angle, returns the caller's own array, so
                            // writing to the result also changes source.
                            rect = source; 
                            break;
                        case 90:
                            rect[0] = minX;
                            rect[1] = maxY;
                            rect[2] = rect[0] + height;
                            rect[3] = rect[1] + width;
                            break;
                        case 180:
                            rect[0] = minX - width;
                            rect[1] = maxY;
                            rect[2] = minX;
                            rect[3] = rect[1] + height;
                            break;
                        case 270:
                            rect[0] = minX - height;
                            rect[1] = maxY - width;
                            rect[2] = minX;
                            rect[3] = maxY;
                            break;
                        default: rect = source; break;
                    }
                    break;
                }

                // 90 Degree Page Rotation
                case 90:
                {
                    switch (angle)
                    {
                        case 0:
                            rect = source; 
                            break;
                        case 90:
                            // With the page at 90 degrees the fixed corner moves to (minX, minY):
                            // [10, 20, 110, 70] at angle 90 gives [-40, 20, 10, 120].
                            rect[0] = minX - height;
                            rect[1] = minY;
                            rect[2] = minX;
                            rect[3] = rect[1] + width;
                            break;
                        case 180:
                            rect[0] = minX - width;
                            rect[1] = minY - height;
                            rect[2] = minX;
                            rect[3] = minY;
                            break;
                        case 270:
                            rect[0] = minX;
                            rect[1] = minY - width;
                            rect[2] = minX + height;
                            rect[3] = minY;
                            break;
                        default: rect = source; break;
                    }
                    break;
                }

                // 180 Degree Page Rotation
                case 180:
                {
                    switch (angle)
                    {
                        case 0:
                            rect = source; 
                            break;
                        case 90:
                            rect[0] = maxX - height;
                            rect[1] = minY - width;
                            rect[2] = maxX;
                            rect[3] = minY;
                            break;
                        case 180:
                            rect[0] = maxX;
                            rect[1] = minY - height;
                            rect[2] = maxX + width;
                            rect[3] = minY;
                            break;
                        case 270:
                            rect[0] = maxX;
                            rect[1] = minY;
                            rect[2] = maxX + height;
                            rect[3] = minY + width;
                            break;
                        default: rect = source; break;
                    }
                    break;
                }

                // 270 Degree Page Rotation
                case 270:
                {
                    switch (angle)
                    {
                        case 0:
                            rect = source; 
                            break;
                        case 90:
                            rect[0] = maxX;
                            rect[1] = maxY - width;
                            rect[2] = maxX + height;
                            rect[3] = maxY;
                            break;
                        case 180:
                            rect[0] = maxX;
                            rect[1] = maxY;
                            rect[2] = maxX + width;
                            rect[3] = maxY + height;
                            break;
                        case 270:
                            rect[0] = maxX - height;
                            rect[1] = maxY;
                            rect[2] = maxX;
                            rect[3] = maxY + width;
                            break;
                        default: rect = source; break;
                    }
                    break;
                }

            }

            return rect;
        }


        /// <summary>
        /// Maps a PDF rectangle, in either corner order, to left, top, width and height measured
        /// from the top-left of the page as shown. The crop box, or the media box when there is
        /// none, stands for the page. With a 0 0 612 792 box and /Rotate 0, the rectangle 72 700
        /// 172 750 becomes left 72, top 42, width 100, height 50.
        /// </summary>
        internal static DisplayRectangle ToDisplayRectangle(PDFRectangle source, PDFPage page)
        {
            double llx = source.LLX;
            double lly = source.LLY;
            double urx = source.URX;
            double ury = source.URY;

            double left = 0.0;
            double top = 0.0;
            double width = 0.0;
            double height = 0.0;

            int rotate = page.Dictionary.GetInteger("/Rotate", 0);
            PDFRectangle rect = page.CropBox;
            if (rect == null) rect = page.MediaBox;
            double pageLLX = rect.LLX;
            double pageLLY = rect.LLY;
            double pageURX = rect.URX;
            double pageURY = rect.URY;
            double pageHeight = rect.Height;
            double pageWidth = rect.Width;
            


                if (rotate == 0)
                {
                    // The smaller x and the larger y form the top-left corner; subtracting the box
                    // origin makes the result relative to a box that need not start at 0, 0.
                    left = ((llx < urx) ? llx : urx) - pageLLX;
                    top = ((ury > lly) ? ury : lly) - pageLLY;
                    top = pageHeight - top;
                    width = Math.Abs(urx - llx);
                    height = Math.Abs(ury - lly);
                }
            

                if (rotate == 90)
                {
                    // A quarter turn swaps the axes: the x extent becomes the display height, and
                    // y becomes left, with neither flipped.
                    width = Math.Abs(ury - lly);
                    height = Math.Abs(urx - llx);
                    left = ((lly < ury) ? lly : ury) - pageLLY;
                    top = ((llx < urx) ? llx : urx) - pageLLX;
                }
            

                if (rotate == 180)
                {
                    // At 180 degrees, x is flipped against the box width, and y is measured from
                    // the bottom without a flip.
                    left = ((llx > urx) ? llx : urx) - pageLLX;
                    left = pageWidth - left;
                    top = ((lly < ury) ? lly : ury) - pageLLY;
                    width = Math.Abs(urx - llx);
                    height = Math.Abs(ury - lly);
                }
            

                // -90 counts as 270: both axes are swapped and flipped, x against the box width
                // and y against the box height.
                if (rotate == 270 || rotate == -90)
                {
                    width = Math.Abs(ury - lly);
                    height = Math.Abs(urx - llx);
                    left = ((ury > lly) ? ury : lly) - pageLLY;
                    left = pageHeight - left;
                    top = ((urx > llx) ? urx : llx) - pageLLX;
                    top = pageWidth - top;
                }
            
            
            DisplayRectangle dr = new DisplayRectangle(left, top, width, height);
            return dr;
        }

        /// <summary>
        /// Reverses ToDisplayRectangle case by case, but always measures from the media box origin
        /// and uses page.Height and page.Width for the flips. With /Rotate 0, a height of 792 and
        /// left 72, top 42, width 100, height 50, it gives 72 700 172 750 before the origin is
        /// added.
        /// </summary>
        internal static PDFRectangle ToPdfRectangle(DisplayRectangle source, PDFPage page)
        {
            double llx = 0;
            double lly = 0;
            double urx = 0;
            double ury = 0;

            double pageLLX = page.MediaBox.LLX;
            double pageLLY = page.MediaBox.LLY;
            double pageURX = page.MediaBox.URX;
            double pageURY = page.MediaBox.URY;
            double pageHeight = page.Height;
            double pageWidth = page.Width;

            int rotate = page.Dictionary.GetInteger("/Rotate", 0);

            
                if (rotate == 0)
                {
                    llx = source.Left;
                    lly = pageHeight - source.Top - source.Height;
                    urx = llx + source.Width;
                    ury = lly + source.Height;
                }
            

                if (rotate == 90)
                {
                    llx = source.Top;
                    lly = source.Left;
                    urx = llx + source.Height;
                    ury = lly + source.Width;
                }
            

                if (rotate == 180)
                {
                    llx = pageWidth - (source.Left + source.Width);
                    lly = source.Top;
                    urx = llx + source.Width;
                    ury = lly + source.Height;
                }
            

                if (rotate == 270 || rotate == -90)
                {
                    llx = pageHeight - (source.Top + source.Height);
                    lly = pageWidth - (source.Left + source.Width);
                    urx = llx + source.Height;
                    ury = lly + source.Width;
                }
            

            // With any other /Rotate value, all four corners are still zero here, so the result is
            // the media box's lower-left point.
            PDFRectangle pr = new PDFRectangle(llx + pageLLX, lly + pageLLY, urx + pageLLX, ury + pageLLY);
            return pr;
        }


        /// <summary>
        /// Builds a new dictionary from the seven listed categories of first and then second; a
        /// name present in both within one category keeps second's entry, because it is written
        /// later. Other keys of either input are dropped, /ProcSet is always the fixed four-name
        /// array below, and a null argument is skipped.
        /// </summary>
        internal static PDFDictionary MergeResources(PDFDictionary first, PDFDictionary second)
        {
            PDFDictionary merged = new PDFDictionary();

            MergeResourceEntries("/Font", merged, first);
            MergeResourceEntries("/XObject", merged, first);
            MergeResourceEntries("/ExtGState", merged, first);
            MergeResourceEntries("/Shading", merged, first);
            MergeResourceEntries("/Pattern", merged, first);
            MergeResourceEntries("/Properties", merged, first);
            MergeResourceEntries("/ColorSpace", merged, first);
            MergeResourceEntries("/Font", merged, second);
            MergeResourceEntries("/XObject", merged, second);
            MergeResourceEntries("/ExtGState", merged, second);
            MergeResourceEntries("/Shading", merged, second);
            MergeResourceEntries("/Pattern", merged, second);
            MergeResourceEntries("/Properties", merged, second);
            MergeResourceEntries("/ColorSpace", merged, second);

            PDFArray procSet = new PDFArray();
            procSet.Add(new PDFName("/PDF"));
            procSet.Add(new PDFName("/Text"));
            procSet.Add(new PDFName("/ImageB"));
            procSet.Add(new PDFName("/ImageC"));
            merged["/ProcSet"] = procSet;

            return merged;
        }

        private static void MergeResourceEntries(String resourceType, PDFDictionary target, PDFDictionary source)
        {
            // A category is skipped when the source lacks it; if its value there is not a
            // dictionary, the target still gets an empty dictionary for it.
            if (source == null || source.GetObject(resourceType) == null) return;

            PDFDictionary targetEntries = target.GetDictionary(resourceType, (PDFDictionary)null);
            if (targetEntries == null)
            {
                targetEntries = new PDFDictionary();
                target.SetDictionary(resourceType, targetEntries);
            }
            // Copy every entry of this resource type
            source = source.GetDictionary(resourceType, (PDFDictionary)null);
            if (source != null)
            {
                String[] keys = source.Keys;
                foreach (String key in keys)
                {
                    // SetObject replaces any entry already under this key, which is how the later
                    // source overrides the earlier one.
                    targetEntries.SetObject(key, source.GetObject(key));
                }
            }
        }



        /// <summary>
        /// Embeds the font programs of parser-backed fonts and adds /ToUnicode maps, then repeats
        /// for each form XObject's /Resources. The /SubsetInProgress entry marks a dictionary still
        /// being processed, so a form that refers back to it returns at once instead of recursing
        /// without end.
        /// </summary>
        internal static void SubsetFonts(PDFDictionary resources)
        {
            if (resources["/SubsetInProgress"] != null) return;
            resources["/SubsetInProgress"] = new PDFBoolean(true);

            PDFDictionary fonts = resources.GetDictionary("/Font", (PDFDictionary)null);
            if (fonts != null)
            {
                String[] fontNames = fonts.Keys;
                for (int i = 0; i<fontNames.Length; i++)
                {
                    PDFDictionary font = fonts.GetDictionary(fontNames[i], (PDFDictionary)null);
                    if (font != null)
                    {
                        // Only fonts whose /PDF4NET:TTP entry is a PDFNull are processed; that
                        // object's Data is taken as the TrueTypeFontParser for the font.
                        GARSALIX.Components.PDF4NET.Cos.PDFNull fontProgram = font["/PDF4NET:TTP"] as GARSALIX.Components.PDF4NET.Cos.PDFNull;
                        if (fontProgram != null)
                        {
                            TrueTypeFonts.TrueTypeFontParser trueTypeFont = fontProgram.Data as TrueTypeFonts.TrueTypeFontParser;
                            String encoding = font.GetString("/Encoding", "");
                            // Only Identity-H fonts get a generated /ToUnicode map; other
                            // encodings keep whatever they had.
                            if (encoding == "/Identity-H") font["/ToUnicode"] = trueTypeFont.CreateToUnicodeMap();

                            byte[] fontData = trueTypeFont.GetFontProgram();
                            bool isSubset = trueTypeFont.IsFontSubset;
                            byte[] cidSet = trueTypeFont.CIDSet;
                    
                            String baseFont = font.GetString("/BaseFont", "");
                            // For a font that is not a subset, the first eight characters of
                            // /BaseFont, the slash included, are dropped and the slash put back,
                            // so /ABCDEF+Name becomes /Name.
                            if (!isSubset)
                            {
                                baseFont = "/" + baseFont.Substring(8);
                                font.SetName("/BaseFont", baseFont);
                            }

                            PDFDictionary fontDescriptor = font.GetDictionary("/FontDescriptor", (PDFDictionary)null);
                            // Type 0 fonts keep their descriptor in the first descendant font, so
                            // that font is searched when this one has none; from here on, font
                            // refers to it.
                            if (fontDescriptor == null)
                            {
                                PDFArray descendantFonts = font.GetArray("/DescendantFonts", (PDFArray)null);
                                if (descendantFonts != null)
                                {
                                    font = descendantFonts.GetDictionary(0);
                                    if (font != null) fontDescriptor = font.GetDictionary("/FontDescriptor", (PDFDictionary)null);
                                }
                            }
                            if (fontDescriptor != null)
                            {
                                // /FontName gets the same, possibly shortened, name as /BaseFont,
                                // and /Length1 records the program's size before compression.
                                fontDescriptor.SetName("/FontName", baseFont);
                                PDFCosObject fontFile = new PDFCosObject();
                                fontFile.Stream = PDFHelper.EncodeFlate(fontData);
                                fontFile.Dictionary.SetName("/Filter", "/FlateDecode");
                                fontFile.Dictionary.SetInteger("/Length1", fontData.Length);
                                fontDescriptor.SetCosObject("/FontFile2", fontFile);
                                // A /CIDSet is rewritten only when the descriptor already has one.
                                if (fontDescriptor["/CIDSet"] != null)
                                {
                                    PDFCosObject cidSetStream = new PDFCosObject();
                                    cidSetStream.Stream = PDFHelper.EncodeFlate(cidSet);
                                    cidSetStream.Dictionary.SetName("/Filter", "/FlateDecode");
                                    fontDescriptor["/CIDSet"] = cidSetStream;
                                }

                            }
                        }
                    }
                }
            }

            PDFDictionary xObjects = resources.GetDictionary("/XObject", (PDFDictionary)null);
            if (xObjects != null)
            {
                String[] xObjectNames = xObjects.Keys;
                for (int i = 0; i<xObjectNames.Length; i++)
                {
                    PDFDictionary xObject = xObjects.GetDictionary(xObjectNames[i], (PDFDictionary)null);
                    if (xObject != null)
                    {
                        String subtype = xObject.GetString("/Subtype", "");
                        if (subtype == "/Form")
                        {
                            PDFDictionary formResources = xObject.GetDictionary("/Resources", (PDFDictionary)null);
                            if (formResources != null)
                            {
                                SubsetFonts(formResources);
                            }
                        }
                    }
                }
            }

            // Removing the marker lets a later call process this dictionary again; Modified is
            // then cleared on resources itself.
            resources.Remove("/SubsetInProgress");
            resources.Modified = false;
        }
    }
}
