/*
 * Builds an image directly from caller-supplied sample bytes instead of decoding a bitmap. The
 * base class's internal constructor marks the object as /Subtype /Image, and this constructor
 * attaches the bytes as the object's stream. The caller then describes the samples through Width,
 * Height, BitsPerComponent and ColorSpace, each of which writes its own dictionary entry.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shapes
{
    using System;
    using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
    using GARSALIX.Components.PDF4NET.IO;
    using GARSALIX.Components.PDF4NET.Graphics.Shading;

    public class PDFRawImage : PDFImage
    {
        private PDFColorSpace colorSpace;

        public PDFRawImage(byte[] imageData)
        {
            // The bytes are stored as the stream data and not decoded, which is why /Filter is set
            // right after.
            ImageObject.Stream = PDFStream.Create(imageData);
            // The samples are Flate-compressed.
            ImageObject.Dictionary.SetName("/Filter", "/FlateDecode");
            string uniqueName = Guid.NewGuid().ToString("N").ToUpper();
            // Same naming scheme as PDFImage: "/Image_" plus an upper-case GUID without hyphens;
            // no /Src cache key is set here.
            ImageObject.Dictionary.SetName("/Name", "/Image_" + uniqueName);
        }

        public override int Width
        {
            get
            {
                return this.ImageObject.Dictionary.GetInteger("/Width", 0);
            }
            set
            {
                // Zero is rejected as well as negative values; until assigned, the getter reads 0.
                if (value <= 0)
                {
                    throw new ArgumentOutOfRangeException("Width", "Width cannot be less than zero.");
                }

                this.ImageObject.Dictionary.SetInteger("/Width", value);
            }
        }

        public override int Height
        {
            get
            {
                return this.ImageObject.Dictionary.GetInteger("/Height", 0);
            }
            set
            {
                if (value <= 0)
                {
                    throw new ArgumentOutOfRangeException("Height", "Height cannot be less than zero.");
                }

                this.ImageObject.Dictionary.SetInteger("/Height", value);
            }
        }

        public int BitsPerComponent
        {
            get
            {
                return this.ImageObject.Dictionary.GetInteger("/BitsPerComponent", 0);
            }
            set
            {
                // Only 1, 2, 4, 8 or 16 are accepted; for example, 3 throws and the dictionary
                // keeps its previous value.
                if (value != 1 && value != 2 && value != 4 && value != 8 && value != 16)
                {
                    throw new ArgumentOutOfRangeException("BitsPerComponent", "BitsPerComponent must be 1, 2, 4, 8 or 16.");
                }
                this.ImageObject.Dictionary.SetInteger("/BitsPerComponent", value);
            }
        }

        public PDFColorSpace ColorSpace
        {
            get
            {
                return this.colorSpace;
            }
            set
            {
                // The colour space object is kept for the getter while its RawColorSpace goes into
                // /ColorSpace; null removes the entry.
                this.colorSpace = value;
                if (this.colorSpace != null)
                {
                    this.ImageObject.Dictionary["/ColorSpace"] = this.colorSpace.RawColorSpace;
                }
                else
                {
                    this.ImageObject.Dictionary.Remove("/ColorSpace");
                }
            }
        }
    }
}
