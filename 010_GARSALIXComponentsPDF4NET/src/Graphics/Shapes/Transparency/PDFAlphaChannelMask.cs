/*
 * A soft mask built from an image; its type makes PDFImageMask request an alpha mask from
 * CreateMask and makes PDFImage store it under /SMask.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency
{
    using System.Drawing;
    using System.IO;

    public class PDFAlphaChannelMask : PDFImageMask
    {
        public PDFAlphaChannelMask(string fileName)
            : base(fileName)
        {
        }

        public PDFAlphaChannelMask(Stream stream)
            : base(stream)
        {
        }

        public PDFAlphaChannelMask(Bitmap image)
            : base(image)
        {
        }
    }
}
