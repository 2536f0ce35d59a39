/*
 * Turns GDI+ bitmaps into PDF image objects held as COS objects, and changes the transparency of
 * an existing image through its /SMask entry. The CreateImage overloads all end in the
 * three-argument one, which hands the bitmap to CreateRgbImage as a JPEG stream. CreateMask builds
 * Flate-compressed grayscale soft masks or 1-bit stencil masks. Each builder fills the image
 * dictionary first and sets /Length last, from the encoded stream, so the two agree.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics.Shapes;

namespace PdfImaging {

    internal  class ImageBuilder
    {

        /// <summary>
        /// Gives every visible pixel of the image one alpha, scaled to a byte as 255 × opacity +
        /// 0.5: 0.5 gives 128, 0 gives 0 and 1 gives 255. With no /SMask, a new uniform mask of
        /// Width × Height bytes is attached; an existing mask is decoded and rewritten in place.
        /// </summary>
        internal static void SetOpacity(PDFCosObject image, double opacity)
        {
            // A missing /Width or /Height reads as 0, which yields an empty mask array.
            int width = image.Dictionary.GetInteger("/Width", 0);
            int height = image.Dictionary.GetInteger("/Height", 0);
            PDFCosObject softMask = image.Dictionary.GetCosObject("/SMask", (PDFCosObject)null);
            if (softMask == null)
            {
                // Create a Soft Mask array
                byte[] maskData = new byte[width * height];
                for (int i = 0; i < maskData.Length; i++)
                    maskData[i] = (byte)(255.0 * opacity + 0.5);

                // Create the Image Object
                softMask = new PDFCosObject();
                softMask.Dictionary.SetInteger("/Width", width);
                softMask.Dictionary.SetInteger("/Height", height);
                softMask.Dictionary.SetInteger("/BitsPerComponent", 8);
                softMask.Dictionary.SetName("/Filter", "/FlateDecode");
                softMask.Dictionary.SetName("/Subtype", "/Image");
                softMask.Dictionary.SetName("/ColorSpace", "/DeviceGray");
                // The samples are one byte a pixel, matching /BitsPerComponent 8 and /DeviceGray,
                // and the /Length written next is the compressed size.
                softMask.Stream = PDFHelper.EncodeFlate(maskData);
                softMask.Dictionary.SetInteger("/Length", softMask.Stream.Length);

                // Add the Soft Mask
                image.Dictionary.SetCosObject("/SMask", softMask);
            }
            else
            {
                String filter = softMask.Dictionary.GetString("/Filter", "");
                // The stored stream is decoded through its current /Filter first, because the loop
                // below must work on raw grayscale values.
                byte[] data = PDFHelper.DecodeFilters(softMask.Stream, filter);
                // Change the transparency
                byte alpha = (byte)(255.0 * opacity + 0.5);
                for (int i = 0; i < data.Length; i++)
                {
                    // Zero samples are left alone, so pixels the old mask hid stay hidden while
                    // every other pixel takes the new alpha: a mask of 0 and 200 becomes 0 and 128
                    // for opacity 0.5.
                    if (data[i] != 0)
                        data[i] = alpha;
                }
                // The stream is re-encoded, so the mask's /Filter entry is set to name the
                // encoding this call produces.
                softMask.Stream = PDFHelper.EncodeFlate(data);
                softMask.Dictionary.SetName("/Filter", "/FlateDecode");
                softMask.Dictionary.SetInteger("/Length", softMask.Stream.Length);
            }
        }


        /// <summary>
        /// Shorthand for CreateImage with options 0 and the default compression; the result still
        /// comes out as JPEG.
        /// </summary>
        internal static PDFCosObject CreateImage(Bitmap bitmap)
        {
            return CreateImage(bitmap, 0);
        }

        internal static PDFCosObject CreateImage(Bitmap bitmap, int options)
        {
            return CreateImage(bitmap, options, PDFImageCompression.Default);
        }

        // Images are always stored as JPEG in RGB representation
        internal static PDFCosObject CreateImage(Bitmap bitmap, int options, PDFImageCompression compression)
        {
            PDFCosObject image = null;
            compression = PDFImageCompression.JPEG;
            image = CreateRgbImage(bitmap, compression);
            return image;
        }

        /// <summary>
        /// Builds the image of a mask, where light (or opaque) pixels show the masked image: 8-bit
        /// DeviceGray from the alpha channel (or, in a bitmap with no transparent pixel, the
        /// brightness) for a soft mask; 1 bit a pixel, set where the bitmap is dark (masked out),
        /// for a stencil mask. Masks stay lossless (Flate): JPEG would blur their edges.
        /// </summary>
        internal static PDFCosObject CreateMask(Bitmap bitmap, bool softMask)
        {
            int width = bitmap.Width;
            int height = bitmap.Height;
            bool alpha = false;
            // The scan stops at the first pixel whose alpha is below 255; one such pixel makes the
            // whole mask come from the alpha channel instead of brightness.
            for (int y = 0; y < height && !alpha; y++)
                for (int x = 0; x < width && !alpha; x++)
                    alpha = bitmap.GetPixel(x, y).A < 255;
            // Soft masks use one byte a pixel; stencil rows are padded to whole bytes, so a width
            // of 10 takes 2 bytes a row.
            int rowBytes = softMask ? width : (width + 7) / 8;
            byte[] samples = new byte[rowBytes * height];
            for (int y = 0; y < height; y++)
            {
                for (int x = 0; x < width; x++)
                {
                    Color pixel = bitmap.GetPixel(x, y);
                    // Brightness weights red, green and blue by 299, 587 and 114 per thousand;
                    // pure red (255, 0, 0) gives 76, which is below 128 and so sets its stencil
                    // bit.
                    int level = alpha ? pixel.A : (pixel.R * 299 + pixel.G * 587 + pixel.B * 114) / 1000;
                    if (softMask)
                        samples[y * rowBytes + x] = (byte)level;
                    else if (level < 128)
                        samples[y * rowBytes + x / 8] |= (byte)(0x80 >> (x % 8));
                }
            }

            PDFCosObject image = new PDFCosObject();
            image.Dictionary.SetInteger("/Width", width);
            image.Dictionary.SetInteger("/Height", height);
            image.Dictionary.SetInteger("/BitsPerComponent", softMask ? 8 : 1);
            image.Dictionary.SetName("/Subtype", "/Image");
            image.Dictionary.SetName("/ColorSpace", "/DeviceGray");
            image.Dictionary.SetName("/Filter", "/FlateDecode");
            image.Stream = PDFHelper.EncodeFlate(samples);
            image.Dictionary.SetInteger("/Length", image.Stream.Length);
            return image;
        }

        private static PDFCosObject CreateCmykImage(Bitmap bitmap, PDFImageCompression compression)
        {
            int width = bitmap.Width;
            int height = bitmap.Height;

            PDFCosObject image = new PDFCosObject();

            image.Dictionary.SetInteger("/Width", width);
            image.Dictionary.SetInteger("/Height", height);
            image.Dictionary.SetInteger("/BitsPerComponent", 8);
            image.Dictionary.SetName("/Subtype", "/Image");
            image.Dictionary.SetName("/ColorSpace", "/DeviceCMYK");
            // The /Decode array flips each of the four components, so a stored sample of 0 reads
            // as full ink and 255 as none.
            image.Dictionary.SetObject("/Decode", new CosSymbol("[1 0 1 0 1 0 1 0]"));
            image.Dictionary.SetName("/Filter", "/DCTDecode");

            // GDI+ writes a complete JPEG file, and its bytes go into the stream unchanged for
            // /DCTDecode to read.
            MemoryStream stream = new MemoryStream();
            bitmap.Save(stream, ImageFormat.Jpeg);
            image.Stream = stream.ToArray();
            stream.Close();
            image.Dictionary.SetInteger("/Length", image.Stream.Length);

            return image;
        }

        private static PDFCosObject CreateRgbImage(Bitmap bitmap, PDFImageCompression compression)
        {
            int width = bitmap.Width;
            int height = bitmap.Height;

            PDFCosObject image = new PDFCosObject();

            image.Dictionary.SetInteger("/Width", width);
            image.Dictionary.SetInteger("/Height", height);
            image.Dictionary.SetInteger("/BitsPerComponent", 8);
            image.Dictionary.SetName("/Subtype", "/Image");
            image.Dictionary.SetName("/ColorSpace", "/DeviceRGB");

            if (compression == PDFImageCompression.JPEG)
            {
                image.Dictionary.SetName("/Filter", "/DCTDecode");
                // The JPEG bytes from GDI+ are embedded unchanged under /DCTDecode, and the
                // dictionary above declares 8-bit DeviceRGB to match.
                MemoryStream stream = new MemoryStream();
                bitmap.Save(stream, ImageFormat.Jpeg);
                image.Stream = stream.ToArray();
                stream.Close();
            }
            image.Dictionary.SetInteger("/Length", image.Stream.Length);

            return image;
        }

    }
}
