/*
 * Represents a PDF literal string that keeps either text or raw bytes; setting the text drops the
 * bytes. On save the bytes, or else the encoded text, go through string encryption for the given
 * object number and are then written inside parentheses with control characters, backslashes and
 * parentheses escaped. CloneObject copies the byte array, while Duplicate shares it.
 */
using System;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents COS String
    /// </summary>
    public class PDFString : PDFObject
    {
        string fsValue;
        /// <summary>
        /// When non-null, these bytes are what Save writes, taking priority over the text.
        /// </summary>
        byte[] byteValue;

        /// <summary>
        /// Default constructor
        /// </summary>
        public PDFString()
            : base()
        {
        }

        /// <summary>
        /// Constructor with value
        /// </summary>
        /// <param name="value">String value</param>
        public PDFString(string value)
            : base()
        {
            fsValue = value;
        }

        /// <summary>
        /// Bytes set here are kept with a null text, so ToString returns null for such a string.
        /// </summary>
        internal PDFString(byte[] binaryValue)
            : base()
        {
            byteValue = binaryValue;
        }

        /// <summary>
        /// Value property
        /// </summary>
        public String Value
        {
            get { return fsValue; }
            set
            {
                fsValue = value;
                // Clearing the bytes makes Save fall back to encoding the new text.
                byteValue = null;
            }
        }

        internal byte[] BinaryValue
        {
            get { return byteValue; }
            set { byteValue = value; }
        }

        /// <summary>
        /// String presentation
        /// </summary>
        /// <returns>String presentation</returns>
        public override String ToString()
        {
            return fsValue;
        }

        internal override void Save(CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
        {
            // The text is encoded first even when bytes exist; the bytes then replace that result.
            byte[] data = GARSALIX.Components.PDF4NET.CommonMethods.EncodePdfString(fsValue);

            if (byteValue != null)
                data = byteValue;

            // Encryption uses the object id as the object number and generation 0; the escaping
            // below runs on the encrypted bytes, so parentheses or backslashes produced by
            // encryption are escaped too.
            data = GARSALIX.Components.PDF4NET.PDFHelper.EncryptStringData(securityManager, (int)objId, 0, data);

            sessions.DestinationStream.WriteByte((byte)'(');
            for (int i = 0; i < data.Length; ++i)
            {
                // Example: the bytes a ( b newline are written as (a\(b\n), which keeps the
                // literal's parentheses balanced and the output on one line.
                if (data[i] == '\n')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)'n');
                }
                else if (data[i] == '\r')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)'r');
                }
                else if (data[i] == '\t')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)'t');
                }
                else if (data[i] == '\b')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)'b');
                }
                else if (data[i] == '\f')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)'f');
                }
                else if (data[i] == (byte)'\\')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)'\\');
                }
                else if (data[i] == (byte)'(')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)'(');
                }
                else if (data[i] == (byte)')')
                {
                    sessions.DestinationStream.WriteByte((byte)'\\');
                    sessions.DestinationStream.WriteByte((byte)')');
                }
                else
                {
                    // All other bytes, including other control bytes and values above 127, are
                    // written unchanged.
                    sessions.DestinationStream.WriteByte(data[i]);
                }
            }
            sessions.DestinationStream.WriteByte((byte)')');
        }

        /// <summary>
        /// Implementation of base class's virtual method.
        /// </summary>
        /// <returns>Cloned PDFString, not added in PDFDocument</returns>
        protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
        {
            PDFString str = new PDFString();
            // The byte array is copied, so the clone's bytes are independent of this string's.
            if (BinaryValue != null)
            {
                byte[] binaryValue = new byte[BinaryValue.Length];
                Array.Copy(BinaryValue, binaryValue, binaryValue.Length);
                str.BinaryValue = binaryValue;
            }
            // The string value is set on the field directly, so the copied bytes are kept.
            str.fsValue = fsValue;
            return str;
        }

        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFString objToStr = objectToMatch as PDFString;

            if (objToStr == null)
                return false;

            // Only the text is compared, so two strings holding different raw bytes but the same
            // text, or both null text, count as matching.
            return (Value == objToStr.Value);
        }

        internal override PDFObject Duplicate()
        {
            PDFString str = new PDFString(fsValue);
            // Unlike CloneObject, the duplicate shares the same byte array, so a change to its
            // contents shows in both strings.
            str.byteValue = byteValue;
            return str;
        }
    }
}
