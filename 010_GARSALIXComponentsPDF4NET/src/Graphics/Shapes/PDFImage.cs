/*
 * Wraps a PDF image object whose dictionary holds the image's properties. The public constructors
 * load a bitmap from a file, a stream or a caller's Bitmap, and
 * PdfImaging.ImageBuilder.CreateImage turns the chosen frame into the image object with the
 * requested compression. Each of these constructors then gives the image a random unique /Name and
 * a /Src cache key. The cache key's text shows where the image came from. The Mask property
 * attaches a stencil mask, a colour-key mask or a soft mask to the image dictionary.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
    using System;
    using System.Drawing;
    using System.IO;
    using GARSALIX.Components.PDF4NET.Cos;
    using GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency;

    public class PDFImage
    {
        /// <summary>
        /// Every property reads from and writes to this object's dictionary, so it is never null
        /// once a constructor has run.
        /// </summary>
        PDFCosObject imageObject;
        private PDFBaseImageMask mask;

        /// <summary>
        /// Used by PDFRawImage, which fills in the stream, name and sizes itself; only /Subtype
        /// /Image is set here.
        /// </summary>
        internal PDFImage()
        {
            imageObject = new PDFCosObject();
            imageObject.Dictionary.SetName("/Subtype", "/Image");
        }

        public PDFImage(string fileName)
            : this(fileName, 0)
        {
        }

        public PDFImage(string fileName, int activeFrame)
            : this(fileName, activeFrame, PDFImageCompression.Default)
        {
        }

        public PDFImage(string fileName, int activeFrame, PDFImageCompression imageCompression)
        {
            // The bitmap is created and disposed here, and only the built image object is kept.
            Bitmap image = new Bitmap(fileName);
            imageObject = PdfImaging.ImageBuilder.CreateImage(image, activeFrame, imageCompression);
            image.Dispose();
            // The "N" format gives 32 hex digits without hyphens, which are upper-cased and then
            // prefixed with "/Image_".
            string uniqueName = Guid.NewGuid().ToString("N").ToUpper();
            imageObject.Dictionary.SetName("/Name", "/Image_" + uniqueName);
            // For example, frame 0 of "logo.png" gives "F:logo.png_0"; other constructors use the
            // "S:" and "B:" prefixes.
            CacheKey = "F:" + fileName + "_" + activeFrame;
        }

        public PDFImage(Stream stream)
            : this(stream, 0)
        {
        }

        public PDFImage(Stream stream, int activeFrame)
            : this(stream, activeFrame, PDFImageCompression.Default)
        {
        }

        public PDFImage(Stream stream, int activeFrame, PDFImageCompression imageCompression)
        {
            Bitmap image = new Bitmap(stream);
            imageObject = PdfImaging.ImageBuilder.CreateImage(image, activeFrame, imageCompression);
            image.Dispose();
            string uniqueName = Guid.NewGuid().ToString("N").ToUpper();
            imageObject.Dictionary.SetName("/Name", "/Image_" + uniqueName);
            // The key is built from the stream's hash code and Length, so the stream must support
            // Length, which seekable streams do.
            CacheKey = "S:" + stream.GetHashCode() + "_" + stream.Length + "_" + activeFrame;
        }

        public PDFImage(Bitmap image)
            : this(image, 0)
        {
        }

        public PDFImage(Bitmap image, int activeFrame)
            : this(image, activeFrame, PDFImageCompression.Default)
        {
        }

        public PDFImage(Bitmap image, int activeFrame, PDFImageCompression imageCompression)
        {
            // The caller's bitmap is read but not disposed; it stays owned by the caller.
            imageObject = PdfImaging.ImageBuilder.CreateImage(image, activeFrame, imageCompression);
            string uniqueName = Guid.NewGuid().ToString("N").ToUpper();
            imageObject.Dictionary.SetName("/Name", "/Image_" + uniqueName);
            CacheKey = "B:" + image.GetHashCode() + "_" + image.Width + "_" + image.Height + "_" + activeFrame;
        }

        internal PDFCosObject ImageObject
        {
            get
            {
                return imageObject;
            }
            set
            {
                imageObject = value;
            }
        }

        /// <summary>
        /// Kept in the dictionary under /Src rather than in a field; when the entry is missing the
        /// getter returns an empty string.
        /// </summary>
        internal string CacheKey
        {
            get
            {
                return imageObject.Dictionary.GetString("/Src", "");
            }
            set
            {
                imageObject.Dictionary.SetString("/Src", value);
            }
        }

        internal string Name
        {
            get
            {
                return imageObject.Dictionary.GetString("/Name", "");
            }
        }

        public PDFDictionary Dictionary
        {
            get
            {
                return imageObject.Dictionary;
            }
        }

        /// <summary>
        /// Read from /Width, or 0 when the entry is absent; the setter does nothing here, and
        /// PDFRawImage overrides it to store the value.
        /// </summary>
        public virtual int Width
        {
            get
            {
                return this.imageObject.Dictionary.GetInteger("/Width", 0);
            }
            set
            {
            }
        }

        /// <summary>
        /// Read from /Height, or 0 when the entry is absent; assignment has no effect here unless
        /// overridden, as in PDFRawImage.
        /// </summary>
        public virtual int Height
        {
            get
            {
                return this.imageObject.Dictionary.GetInteger("/Height", 0);
            }
            set
            {
            }
        }

        public bool Interpolate
        {
            get
            {
                return this.imageObject.Dictionary.GetBoolean("/Interpolate", false);
            }
            set
            {
                this.imageObject.Dictionary.SetBoolean("/Interpolate", value);
            }
        }

        public PDFBaseImageMask Mask
        {
            get { return mask; }
            set
            {
                // Both entries are cleared first, so at most one mask entry remains, and null
                // removes any mask.
                imageObject.Dictionary.Remove("/Mask");
                imageObject.Dictionary.Remove("/SMask");

                mask = value;
                if (mask != null)
                {
                    PDFObject pdfObject = mask.ToPDFObject();
                    if (pdfObject != null)
                    {
                        // PDFAlphaChannelMask derives from PDFImageMask, so it must be tested
                        // first to be sent to /SMask instead of /Mask.
                        PDFAlphaChannelMask alphaChannelMask = mask as PDFAlphaChannelMask;
                        if (alphaChannelMask != null)
                        {
                            imageObject.Dictionary["/SMask"] = pdfObject;
                        }
                        else
                        {
                            PDFCosObject maskObject = pdfObject as PDFCosObject;
                            if (maskObject != null)
                            {
                                // An image mask becomes a stencil: /ImageMask is set and
                                // /ColorSpace removed on the mask's own object, so the change is
                                // seen by every image that shares this mask.
                                maskObject.Dictionary.SetBoolean("/ImageMask", true);
                                maskObject.Dictionary.Remove("/ColorSpace");
                            }
                            // A colour-key mask arrives as an array and is stored under /Mask
                            // unchanged.
                            imageObject.Dictionary["/Mask"] = pdfObject;
                        }
                    }
                }
            }
        }
    }
}
