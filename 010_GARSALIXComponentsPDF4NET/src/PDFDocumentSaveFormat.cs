using GARSALIX.Components.PDF4NET;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Save format used to save original document.
    /// </summary>
    public enum PDFDocumentSaveFormat
    {
        /// <summary>
        /// Save original document in the same format as Adobe Acrobat and other pdf applications do.
        /// </summary>
        Regular,
        /// <summary>
        /// Save original document in PDF/A level 1b (ISO-19005-1) compatible format.
        /// </summary>
        PDFA1b
    }
}
