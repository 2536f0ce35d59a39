/*
 * Represents a PDF name whose text must be non-empty and begin with a slash, such as "/Type"; it
 * is written verbatim, and clones, duplicates and matches all work on that text.
 */
using System;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents COS Name
    /// </summary>
    public class PDFName : PDFObject
    {
        /// <summary>
        /// Null until a value is set; once set it always starts with "/".
        /// </summary>
        string fsValue;
        /// <summary>
        /// Default constructor
        /// </summary>
        public PDFName()
            : base()
        {
        }

        /// <summary>
        /// Constructor with Value
        /// </summary>
        /// <param name="value">COS name string</param>
        public PDFName(string value)
            : base()
        {
            Value = value;
        }

        /// <summary>
        /// Value property
        /// </summary>
        public String Value
        {
            get { return fsValue; }
            set
            {
                // Validation lives in the setter, so the constructor, CloneObject and Duplicate
                // all reject bad text too; "Type" without the slash throws.
                if ((value == null) || (value.Length == 0))
                    throw new InvalidPDFValueException("Value property cannot be null or empty.");

                if (!value.StartsWith("/"))
                    throw new InvalidPDFValueException("Value property must start with /.");

                fsValue = value;
            }
        }

        /// <summary>
        /// String presentation
        /// </summary>
        /// <returns>String presentation</returns>
        public override String ToString()
        {
            return fsValue;
        }

        internal override void Save(GARSALIX.Components.PDF4NET.Cos.CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
        {
            // Written as stored with no escaping; the security manager and object id are not used.
            WriteValueToStream(sessions.DestinationStream, this.ToString());
        }

        /// <summary>
        /// Implementation of base class's virtual method.
        /// </summary>
        /// <returns>Cloned PDFName, not added in PDFDocument</returns>
        protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
        {
            PDFName str = new PDFName();
            str.Value = Value;

            return str;
        }

        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFName objToName = objectToMatch as PDFName;

            if (objToName == null)
                return false;

            // Matching is ordinal string equality, so "/Type" and "/type" differ.
            return (Value == objToName.Value);
        }

        internal override PDFObject Duplicate()
        {
            // Builds a fresh name from the stored text without using a cloning cache, and the text
            // is validated again by the setter.
            return new PDFName(fsValue);
        }
    }
}
