namespace GARSALIX.Components.PDF4NET.Cos
{
    using System.Collections;
    using GARSALIX.Components.PDF4NET.Security;

    /// <summary>
    /// The internal class which represents PDF NULL Object.
    /// </summary>
    public class PDFNull : PDFObject
    {
        /// <summary>
        /// The Data
        /// </summary>
        private object data;

        /// <summary>
        /// Creates a new null object.
        /// </summary>
        public PDFNull()
        {
        }

        /// <summary>
        /// Creates a new null object with attached data.
        /// </summary>
        internal PDFNull(object data)
        {
            // The attached data is never written; Save always writes the literal null.
            this.data = data;
        }

        /// <summary>
        /// Gets/Sets the attached data.
        /// </summary>
        internal object Data
        {
            get { return this.data; }
            set { this.data = value; }
        }

        /// <summary>
        /// Converts the object to a COS format string.
        /// </summary>
        /// <returns>String</returns>
        public override string ToString()
        {
            return "null";
        }

        /// <summary>
        /// Writes the object to the PDF file.
        /// </summary>
        internal override void Save(CosSaveSession context, PDFSecurityManager securityManager,
                                          long parentObjectID)
        {
            WriteValueToStream(context.DestinationStream, this.ToString());
        }

        /// <summary>
        /// Returns a copy of this object.
        /// </summary>
        /// <returns>Copy of this object.</returns>
        protected internal override PDFObject CloneObject(Hashtable cloningCache)
        {
            // No cache is used because the null has no children; the attached data is shared, not
            // copied.
            return new PDFNull(this.data);
        }

        /// <summary>
        /// Determines whether the current object is the same as <paramref name="objectToMatch"/>.
        /// </summary>
        /// <param name="objectToMatch">The object to match.</param>
        /// <returns></returns>
        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFNull nullObject = objectToMatch as PDFNull;
            // Any two nulls match, whatever data is attached.
            return nullObject != null;
        }
    }
}
