/*
 * Holds a non-empty piece of PDF syntax that is written to the output exactly as stored, with no
 * escaping or encryption; clones and matches work on that text.
 */
using System;

namespace GARSALIX.Components.PDF4NET.Cos
{
    internal class CosSymbol : PDFObject
    {
        private string fsValue;

        internal CosSymbol()
            : base()
        {
        }

        internal CosSymbol(string value)
            : base()
        {
            Value = value;
        }

        internal string Value
        {
            get { return fsValue; }
            set
            {
                // Both null and empty text are rejected, so any value set through here writes at
                // least one character.
                if ((value == null) || (value.Length == 0))
                    throw new InvalidPDFValueException("Value property cannot be null or empty.");

                fsValue = value;
            }
        }

        public override String ToString()
        {
            return fsValue;
        }

        internal override void Save(CosSaveSession sessions, GARSALIX.Components.PDF4NET.Security.PDFSecurityManager securityManager, long objId)
        {
            // The security manager and object id are ignored, unlike PDFString, which passes its
            // bytes through encryption.
            WriteValueToStream(sessions.DestinationStream, this.ToString());
        }

        protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
        {
            CosSymbol str = new CosSymbol();
            str.Value = Value;

            return str;
        }

        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            CosSymbol objToSymbol = objectToMatch as CosSymbol;

            if (objToSymbol == null)
                return false;

            return (Value == objToSymbol.Value);
        }
    }
}
