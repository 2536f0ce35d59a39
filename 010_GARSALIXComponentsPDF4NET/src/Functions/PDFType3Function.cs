using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Functions
{
    /// <summary>
    /// Represents a stitching function (Type 3).
    /// </summary>
    /// <remarks>
    /// Type 3 (stitching) functions incorporate 1-input functions into a 
    /// single composite function 
    /// </remarks>
    public class PDFType3Function : PDFFunction
    {
        /// <summary>
        /// An array of PDFFunction objects representing a collection of 1-input functions
        /// that are incorporated to this function.
        /// </summary>
        protected PDFFunctionCollection functions;

        /// <summary>
        /// An array of k-1 numbers that, in combination
        /// with Domain, define the intervals to which each function
        /// from the Function array applies. 
        /// </summary>
        protected float[] bounds;

        internal PDFType3Function(PDFCosObject rawFunction)
            : base(rawFunction)
        {
            // A missing /Functions array is created and stored so later additions to the
            // collection reach the dictionary.
            PDFArray rawFunctions = this.RawFunction.Dictionary.GetArray("/Functions", null);
            if (rawFunctions == null)
            {
                rawFunctions = new PDFArray();
                this.RawFunction.Dictionary.SetArray("/Functions", rawFunctions);
            }
            this.functions = new PDFFunctionCollection(rawFunctions);
        }

        /// <summary>
        /// Initializes a new instance of the PDFType3Function.
        /// </summary>
        public PDFType3Function()
        {
            // The collection wraps the same array stored in the dictionary, so edits to Functions
            // are written through.
            PDFArray functions = new PDFArray();
            this.RawFunction.Dictionary.SetArray("/Functions", functions);
            this.functions = new PDFFunctionCollection(functions);
            this.RawFunction.Dictionary.SetInteger("/FunctionType", 3);
        }

        /// <summary>
        /// Gets the array of functions.
        /// </summary>
        public PDFFunctionCollection Functions { get { return this.functions; }}

        /// <summary>
        /// A function that defines the segments of the domain if the function.
        /// </summary>
        public double[] Bounds
        {
            get
            {
                double[] rngs = null;
                PDFArray rngsArray = this.RawFunction.Dictionary.GetArray("/Bounds", null);
                if (rngsArray != null)
                {
                    rngs = rngsArray.ToDoubleArray();
                }
                return rngs;
            }
            set
            {
                // Bounds and Encode reject null, unlike the optional arrays of other function
                // types.
                if (value == null)
                    throw new ArgumentNullException("Bounds", "Bounds cannot be null.");

                this.RawFunction.Dictionary.SetArray("/Bounds", new PDFArray(value));
            }
        }

        /// <summary>
        /// An array of 2 * k numbers, where k is the number of functions.
        /// </summary>
        public double[] Encode
        {
            get
            {
                double[] rngs = null;
                PDFArray rngsArray = this.RawFunction.Dictionary.GetArray("/Encode", null);
                if (rngsArray != null)
                {
                    rngs = rngsArray.ToDoubleArray();
                }
                return rngs;
            }
            set
            {
                if (value == null)
                    throw new ArgumentNullException("Encode", "Encode cannot be null.");

                this.RawFunction.Dictionary.SetArray("/Encode", new PDFArray(value));
            }
        }       
    }
}
