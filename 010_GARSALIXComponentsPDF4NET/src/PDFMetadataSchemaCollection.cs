/*
 * Holds a document's metadata schemas as a plain collection; it adds nothing to the base class
 * beyond passing in the owning document.
 */
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Codec;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a <see cref="PDFMetadataSchema"/> collection.
    /// </summary>
    public class PDFMetadataSchemaCollection : PDFCollection<PDFMetadataSchema, PDFDocument>
    {
        internal PDFMetadataSchemaCollection(PDFDocument parent)
            : base(parent)
        {
        }
    }
}
