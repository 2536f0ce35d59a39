using System;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents NULL object
    /// </summary>
    public class PDFNull : PDFObject
    {
        /// <summary>
        /// Default constructor
        /// </summary>
        public PDFNull()
            : base()
        {
        }

        /// <summary>
        /// String presentation
        /// </summary>
        /// <returns></returns>
        public override String ToString()
        {
            // Written as the PDF keyword null.
            return "null";
        }

        internal override void Save(GARSALIX.Components.PDF4NET.Cos.CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
        {
            WriteValueToStream(sessions.DestinationStream, this.ToString());
        }

        /// <summary>
        /// Implementation of base class's virtual method.
        /// </summary>
        /// <returns>Cloned PDFNull, not added in PDFDocument</returns>
        protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
        {
            return new PDFNull();
        }

        /// <summary>
        /// Any two PDFNull instances match, because null carries no value.
        /// </summary>
        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFNull objToNull = objectToMatch as PDFNull;

            return (objToNull != null);
        }
    }
}
