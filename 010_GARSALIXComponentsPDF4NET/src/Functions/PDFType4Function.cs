using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Functions
{
    /// <summary>
    /// Represents a PostScript calculator function.
    /// </summary>
    /// <remarks>
    /// Type 4 (PostScript calculator) functions use PostScript calculator
    /// code to represent arbitrary functions.
    /// </remarks>
    public class PDFType4Function : PDFFunction
    {
        #region Constructors

        internal PDFType4Function(PDFCosObject rawFunction) 
            : base(rawFunction)
        { }

        /// <summary>
        /// Initializes a new instance of the PDFType4Function.
        /// </summary>
        public PDFType4Function()
            : base()
        {
           this.RawFunction.Dictionary.SetInteger("/FunctionType", 4);
        }

        /// <summary>
        /// Initializes a new instance of the PDFType4Function.
        /// </summary>
        /// <param name="code"></param>
        public PDFType4Function(byte[] code) : this()
        {
            // Setting the stream rejects null, so code must be supplied.
            this.Stream = code;
            this.RawFunction.Dictionary.SetInteger("/FunctionType", 4);
        }
        #endregion

        /// <summary>
        /// Gets or sets the function code.
        /// </summary>
        public byte[] Stream
        {
            get { return this.RawFunction.Stream; }
            set
            {
                if (value == null)
                    throw new ArgumentNullException("Stream", "Stream cannot be null.");

                this.RawFunction.Stream = value;
            }
        }      
    }
}
