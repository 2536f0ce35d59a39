using System;
using System.Globalization;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Represents COS Number        
    /// </summary>
    public class PDFNumber : PDFObject
    {
        /// <summary>
        /// Stored as double, so integers and reals share one representation.
        /// </summary>
        double fdValue;

        /// <summary>
        /// Default constructor
        /// </summary>
        public PDFNumber()
            : base()
        {
        }


        /// <summary>
        /// Constructor with value
        /// </summary>
        /// <param name="_value">Number value</param>
        public PDFNumber(double _value)
            : base()
        {
            fdValue = _value;
        }


        /// <summary>
        /// Value property
        /// </summary>
        public double Value
        {
            get { return fdValue; }
            set { fdValue = value; }
        }

        /// <summary>
        /// Override of ToString.
        /// </summary>
        /// <returns>String presentation</returns>
        public override String ToString()
        {
            // Use only "." for floating point
            return fdValue.ToString("0.#########", CultureInfo.InvariantCulture);
        }

        internal override void Save(GARSALIX.Components.PDF4NET.Cos.CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
        {
            WriteValueToStream(sessions.DestinationStream, this.ToString());
        }

        /// <summary>
        /// Implementation of base class's virtual method.
        /// </summary>
        /// <returns>Cloned PDFNumber, not added in PDFDocument</returns>
        protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
        {
            PDFNumber str = new PDFNumber();
            str.Value = Value;

            return str;
        }

        protected internal override bool IsLogicalMatch(PDFObject objectToMatch)
        {
            PDFNumber objToNum = objectToMatch as PDFNumber;

            if (objToNum == null)
                return false;

            // Matching uses exact double equality, with no tolerance.
            return (Value == objToNum.Value);
        }

        internal override PDFObject Duplicate()
        {
            return new PDFNumber(this.Value);
        }
    }
}
