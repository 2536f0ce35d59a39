using System;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents COS Hexadecimal String
    /// </summary>
    public class PDFHexString : PDFObject
    {
        string fsValue;
        byte[] byteValue;
        /// <summary>
        /// Default constructor
        /// </summary>
        public PDFHexString()
            : base()
        {
        }

        /// <summary>
        /// Constructor with value
        /// </summary>
        /// <param name="value">String value</param>
        public PDFHexString(string value)
            : base()
        {
            fsValue = value;
        }

        internal PDFHexString(byte[] binaryValue)
        {
            byteValue = binaryValue;
        }

        /// <summary>
        /// Value property
        /// </summary>
        public String Value
        {
            get { return fsValue; }
            set { fsValue = value; byteValue = null; }
        }

        internal byte[] BinaryValue
        {
            get { return byteValue; }
            set { byteValue = value; }
        }

        /// <summary>
        /// String presentation
        /// </summary>
        /// <returns>Formated string presentation</returns>
        public override String ToString()
        {
            return fsValue;
        }

        internal override void Save(GARSALIX.Components.PDF4NET.Cos.CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
        {
            // Byte data set through BinaryValue or the byte constructor takes priority over the
            // string value.
            byte[] data = GARSALIX.Components.PDF4NET.CommonMethods.EncodePdfString(fsValue);

            if (byteValue != null)
                data = byteValue;

            // The bytes go through the security call with the object number and generation 0
            // before hex encoding, so hex strings get the same per-object treatment as literal
            // strings.
            data = GARSALIX.Components.PDF4NET.PDFHelper.EncryptStringData(securityManager, (int)objId, 0, data);

            byte[] chars = new byte[]
            {
                (byte)'0', (byte)'1', (byte)'2', (byte)'3', (byte)'4', (byte)'5', (byte)'6', (byte)'7', (byte)'8', (byte)'9',
                (byte)'A', (byte)'B', (byte)'C', (byte)'D', (byte)'E', (byte)'F'
            };

            // always write out with Hex encoding
            sessions.DestinationStream.WriteByte((byte)'<');
            for (int i = 0; i < data.Length; i++)
            {
                // Each byte becomes two uppercase hex digits, high nibble first. For example, 0x3A
                // is written as "3A".
                sessions.DestinationStream.WriteByte(chars[(data[i] >> 4) & 0x0F]);
                sessions.DestinationStream.WriteByte(chars[data[i] & 0x0F]);
            }
            sessions.DestinationStream.WriteByte((byte)'>');
        }

        /// <summary>
        /// Implementation of base class's virtual method.
        /// </summary>
        /// <returns>Cloned PDFHexString, not added in PDFDocument</returns>
        protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
        {
            PDFHexString str = new PDFHexString();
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
    }
}
