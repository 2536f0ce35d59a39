namespace GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency
{
    using System.Drawing;
    using System.IO;
    using GARSALIX.Components.PDF4NET.Cos;

    /// <summary>
    /// Stores the mask as an image object built from frame 0 at default compression.
    /// </summary>
    public class PDFImageMask : PDFBaseImageMask
    {
        private PDFCosObject maskObject;

        public PDFImageMask(string fileName)
        {
            Bitmap image = new Bitmap(fileName);
            // Only frame 0 is used; the bitmap is disposed once the object is built.
            maskObject = PdfImaging.ImageBuilder.CreateImage(image, 0, PDFImageCompression.Default);
            image.Dispose();
        }

        public PDFImageMask(Stream stream)
        {
            Bitmap image = new Bitmap(stream);
            maskObject = PdfImaging.ImageBuilder.CreateImage(image, 0, PDFImageCompression.Default);
            image.Dispose();
        }

        public PDFImageMask(Bitmap image)
        {
            // The caller's bitmap is not disposed here.
            maskObject = PdfImaging.ImageBuilder.CreateImage(image, 0, PDFImageCompression.Default);
        }

        internal override PDFObject ToPDFObject()
        {
            return this.maskObject;
        }
    }
}
