using System;
using System.Collections.Generic;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Functions
{
    /// <summary>
    /// Represents an exponential interpolation function (Type 2).
    /// </summary>
    /// <remarks>
    /// Type 2 functions define an exponential interpolation of one
    /// input value and n output values. (The domain of such a function
    /// has a single dimension, limiting n to 1. Exponential interpolation
    /// between c0 and c1 for an input value of 0 produces result c0.)
    /// </remarks>
    public class PDFType2Function : PDFFunction
    {
        #region Constructors
        internal PDFType2Function(PDFCosObject rawFunction)
            : base(rawFunction)
        { }

        /// <summary>
        /// Initializes a new instance of the PDFType2Function.
        /// </summary>
        public PDFType2Function()
            : base()
        {
            // The type marker is written so CreateFunction recognises the object when read back.
            this.RawFunction.Dictionary.SetInteger("/FunctionType", 2);
        }

        internal PDFType2Function(bool cmykInit) : this()
        {
            // Sets up a four-output function over [0 1] that starts at all zeros; C1 is left for
            // the caller.
            this.Domain = new double[] { 0, 1 };
            this.Range = new double[] { 0, 1, 0, 1, 0, 1, 0, 1 };
            this.Exponent = 1;
            this.C0 = new double[] { 0, 0, 0, 0 };
            this.RawFunction.Dictionary.SetInteger("/FunctionType", 2);
        }
        
        /// <summary>
        /// Initializes a new instance of the PDFType2Function.
        /// </summary>
        /// <param name="c0"></param>
        /// <param name="c1"></param>
        /// <param name="exponent"></param>
        public PDFType2Function(double[] c0, double[] c1, int exponent)
        {
            // This constructor does not chain to the parameterless one, so the type is set
            // explicitly below.
            this.C0 = c0;
            this.C1 = c1;
            this.Exponent = exponent;
            this.RawFunction.Dictionary.SetInteger("/FunctionType", 2);
        }
        #endregion

        #region Public Properties
        /// <summary>
        /// Gets or sets an array of m numbers, where m is the number of output values.       
        /// </summary>
        public double[] C0
        {
            get
            {
                double[] rngs = null;
                PDFArray rngsArray = this.RawFunction.Dictionary.GetArray("/C0", null);
                if (rngsArray != null)
                {
                    rngs = rngsArray.ToDoubleArray();
                }
                return rngs;
            }
            set
            {
                if (value != null)
                {
                    this.RawFunction.Dictionary.SetArray("/C0", new PDFArray(value));
                }
                else
                {
                    this.RawFunction.Dictionary.Remove("/C0");
                }
            } 
        }

        /// <summary>
        /// Gets or sets an array of m numbers, where m is the number of output values.        
        /// </summary>
        public double[] C1
        {
            get
            {
                double[] rngs = null;
                PDFArray rngsArray = this.RawFunction.Dictionary.GetArray("/C1", null);
                if (rngsArray != null)
                {
                    rngs = rngsArray.ToDoubleArray();
                }
                return rngs;
            }
            set
            {
                if (value != null)
                {
                    this.RawFunction.Dictionary.SetArray("/C1", new PDFArray(value));
                }
                else
                {
                    this.RawFunction.Dictionary.Remove("/C1");
                }
            } 
        }

        /// <summary>
        /// Gets or sets the interpolation exponent.
        /// </summary>
        public double Exponent
        {
            // A missing /N reads as 0, making Process return C1 minus C0 plus C0, i.e. C1, for any
            // nonzero input.
            get { return this.RawFunction.Dictionary.GetNumber("/N", 0); }
            set { this.RawFunction.Dictionary.SetNumber("/N", value); }
        }
        #endregion

        internal override double[] Process(double[] arguments)
        {
            int outputCount = this.Range.Length / 2;
            double[] c0 = this.C0;
            double[] c1 = this.C1;
            double exp = this.Exponent;
            double[] newRgs = new double[outputCount];

            for (int j = 0; j < outputCount; j++)
            {
                // Linear for exponent 1: with c0 0, c1 1 and input 0.25, output is 0.25. The input
                // is not clamped to the domain here.
                newRgs[j] = (c0 != null ? c0[j] : 0) + Math.Pow(arguments[0], exp) * ((c1 != null ? c1[j] : 1) - (c0 != null ? c0[j] : 0));
            }

            return newRgs;
        }
    }
}
