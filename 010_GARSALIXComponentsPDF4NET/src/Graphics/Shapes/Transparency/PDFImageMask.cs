/*
 * Builds the mask from a file, a stream or a Bitmap using PdfImaging.ImageBuilder.CreateMask. The
 * object is built once in the constructor and returned as-is by ToPDFObject.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency
{
    using System.Drawing;
    using System.IO;
    using GARSALIX.Components.PDF4NET.Cos;

    /// <summary>
    /// Stores the mask as an image object built from frame 0: a stencil here, a soft mask in
    /// PDFAlphaChannelMask.
    /// </summary>
    public class PDFImageMask : PDFBaseImageMask
    {
        private PDFCosObject maskObject;

        public PDFImageMask(string fileName)
        {
            Bitmap image = new Bitmap(fileName);
            // The "is" test works inside the base constructor because the object's runtime type is
            // already the derived type.
            maskObject = PdfImaging.ImageBuilder.CreateMask(image, this is PDFAlphaChannelMask);
            image.Dispose();
        }

        public PDFImageMask(Stream stream)
        {
            Bitmap image = new Bitmap(stream);
            maskObject = PdfImaging.ImageBuilder.CreateMask(image, this is PDFAlphaChannelMask);
            image.Dispose();
        }

        public PDFImageMask(Bitmap image)
        {
            // The caller's bitmap is not disposed; only the file and stream overloads dispose the
            // bitmap they created.
            maskObject = PdfImaging.ImageBuilder.CreateMask(image, this is PDFAlphaChannelMask);
        }

        internal override PDFObject ToPDFObject()
        {
            return this.maskObject;
        }
    }
}
