namespace GARSALIX.Components.PDF4NET.Graphics.Shapes.Transparency
{
    using GARSALIX.Components.PDF4NET.Cos;

    /// <summary>
    /// ToPDFObject returns null here, and PDFImage then writes no mask entry.
    /// </summary>
    public abstract class PDFBaseImageMask
    {
        public PDFBaseImageMask()
        {
        }

        internal virtual PDFObject ToPDFObject()
        {
            return null;
        }
    }
}
