using System;
using System.Collections.Generic;
using System.IO;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Functions
{
    /// <summary>
    /// Represents a Sampled PDF function (type 0).
    /// </summary>
    /// <remarks>
    /// Type 0 (sampled) functions use a sequence of sample values 
    /// (contained in a stream) to provide an approximation for functions whose domains 
    /// and ranges are bounded. 
    /// </remarks>
    public class PDFType0Function : PDFFunction
    {
        #region Constructors

        internal PDFType0Function(PDFCosObject rawFunction)
            : base(rawFunction)
        { }

        /// <summary>
        /// Initializes a new instance of the PDFType0Function.
        /// </summary>
        public PDFType0Function()
            : base()
        {
            // The type marker is written at construction so CreateFunction recognises the object
            // when read back.
            this.RawFunction.Dictionary.SetInteger("/FunctionType", 0);
        }

        /// <summary>
        /// Initializes a new instance of the PDFType0Function.
        /// </summary>
        /// <param name="size"></param>
        /// <param name="bitsPerSample"></param>
        /// <param name="interpolationMode"></param>
        /// <param name="encode"></param>
        /// <param name="decode"></param>
        /// <param name="samples"></param>
        public PDFType0Function(int[] size, int bitsPerSample, InterpolationMode interpolationMode, double[] encode, double[] decode, byte[] samples) : this()
        {
            this.Size = size;
            this.BitsPerSample = bitsPerSample;
            this.InterpolationMode = interpolationMode;
            this.Encode = encode;
            this.Decode = decode;
            this.Samples = samples;
        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Gets or sets the samples.
        /// </summary>
        public byte[] Samples
        {
            get { return this.RawFunction.Stream; }
            set
            {
                if (value == null)
                    throw new ArgumentNullException("Samples", "Samples cannot be null.");

                this.RawFunction.Stream = value;
            }
        }

        /// <summary>
        /// Gets or sets an array of m positive integers representing the number 
        /// of samples in each input dimension, where m is the number of input values.        
        /// </summary>
        public int[] Size 
        {
            get
            {
                int[] rngs = null;
                PDFArray rngsArray = this.RawFunction.Dictionary.GetArray("/Size", null);
                if (rngsArray != null)
                {
                    rngs = rngsArray.ToIntArray();
                }
                return rngs;
            }
            set
            {
                if (value == null)
                    throw new ArgumentNullException("Size", "Size cannot be null.");

                this.RawFunction.Dictionary.SetArray("/Size", new PDFArray(value));
            }
        }

        /// <summary>
        /// Gets or sets an array ofm pairs of numbers that specifies the linear mapping of 
        /// input values into the domain of the function’s sample tables.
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
                if (value != null)
                {
                    this.RawFunction.Dictionary.SetArray("/Encode", new PDFArray(value));
                }
                else
                {
                    this.RawFunction.Dictionary.Remove("/Encode");
                }
            } 
        }

        /// <summary>
        /// Gets or sets an array of 2 x n numbers that linearly maps sample values into the range 
        /// appropriate for the function’s output values. n is the number of output valuesS.
        /// </summary>
        public double[] Decode
        {
            get
            {
                double[] rngs = null;
                PDFArray rngsArray = this.RawFunction.Dictionary.GetArray("/Decode", null);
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
                    this.RawFunction.Dictionary.SetArray("/Decode", new PDFArray(value));
                }
                else
                {
                    this.RawFunction.Dictionary.Remove("/Decode");
                }
            } 
        }

        /// <summary>
        /// Gets or sets the number of bits required to represent a sample. 
        /// </summary>
        public int BitsPerSample
        {
            get { return this.RawFunction.Dictionary.GetInteger("/BitsPerSample", 0); }
            set { this.RawFunction.Dictionary.SetInteger("/BitsPerSample", value); }
        }

        /// <summary>
        /// Gets or sets the interpolation mode.
        /// </summary>
        public InterpolationMode InterpolationMode
        {
            // A missing /Order reads as 1, which is the linear interpolation default.
            get { return (InterpolationMode)this.RawFunction.Dictionary.GetInteger("/Order", 1); }
            set { this.RawFunction.Dictionary.SetInteger("/Order", (int)(value)); }
        }
        #endregion

        internal override double[] Process(double[] argumentValues)
        {
            int inputCount = this.Domain.Length / 2;
            int outputCount = this.Range.Length / 2;
            double[] clippedValues = new double[inputCount];
            double[] encodedValues = new double[inputCount];

            double[] newRgs = new double[outputCount];
            double[] unclippedValues = new double[outputCount];
            double[] encode = this.Encode;
            double[] decode = this.Decode;

            //Step 1: Limit...
            for (int k = 0; k < inputCount; k++)
            {
                // Each input is clamped into its domain pair before encoding; the caller's array
                // is modified in place.
                argumentValues[k] = Math.Min(Math.Max(argumentValues[k],
                    Domain[2 * k]), Domain[2 * k + 1]);
                encodedValues[k] = Interpolate(argumentValues[k],
                    Domain[2 * k],
                    Domain[2 * k + 1], encode != null ? encode[2 * k] : 0,
                    encode != null ? encode[2 * k + 1] : this.Size[k] - 1);

                // Encoded values are clamped to valid sample indices, so with Size 10 an encoded
                // 12.3 becomes 9.
                encodedValues[k] = Math.Min(Math.Max(encodedValues[k], 0), this.Size[k] - 1);

            }

            // Samples are stored with the first input varying fastest; each stride is the product
            // of the earlier sizes times the output count, in bits.
            int sampleIndex = 0;
            int vol = outputCount;
            for (int j = 0; j < inputCount; j++)
            {
                if (j == 0)
                {
                    vol = outputCount;
                }
                else
                {
                    vol = vol * this.Size[j - 1];
                }

                // The encoded index is rounded to the nearest sample; no interpolation between
                // neighbouring samples is done.
                sampleIndex += vol * (int)(Math.Round(encodedValues[j])) * this.BitsPerSample;
            }

            for (int j = 0; j < outputCount; j++)
            {
                // GetSample advances the bit index, so outputs are read one after another from the
                // same sample.
                unclippedValues[j] = GetSample(ref sampleIndex);
                // A raw sample of 0 to 2^bits-1 maps linearly onto its decode pair; with 8 bits,
                // 255 gives the decode maximum.
                unclippedValues[j] = Interpolate(unclippedValues[j], 0, (1 << this.BitsPerSample) - 1,
                    decode != null ? decode[2 * j] : Range[2 * j],
                    decode != null ? decode[2 * j + 1] : Range[2 * j + 1]);

                newRgs[j] = Math.Min(Math.Max(unclippedValues[j], Range[2 * j]), Range[2 * j + 1]);
            }

            return newRgs;
        }

        private double Interpolate(double x, double xmin, double xmax, double ymin,
            double ymax)
        {
            // Maps x linearly so xmin gives ymin and xmax gives ymax; equal xmin and xmax divide
            // by zero.
            double xCoef = (ymax - ymin) / (xmax - xmin);
            double yCoef = (ymax - xCoef * xmax);
            return (xCoef * x + yCoef);
        }

        private uint GetSample(ref int index)
        {
            uint returnValue;
            // bytePos is one-based, so bit index 12 gives byte 2 and bit offset 4 within it.
            int bytePos = index / 8 + 1;
            int bitPos = index - (bytePos - 1) * 8;
            byte b;
            string str = "";
            // Reads BitsPerSample/8+1 bytes so a sample straddling a byte boundary is fully
            // covered; bytes past the end read as zero.
            for (int i = 0; i <= this.BitsPerSample / 8; i++)
            {
                if (bytePos + i - 1 < this.Samples.Length)
                    b = this.Samples[bytePos + i - 1];
                else
                    b = 0;

                str += ((b & 128) == 128) ? "1" : "0";
                str += ((b & 64) == 64) ? "1" : "0";
                str += ((b & 32) == 32) ? "1" : "0";
                str += ((b & 16) == 16) ? "1" : "0";
                str += ((b & 8) == 8) ? "1" : "0";
                str += ((b & 4) == 4) ? "1" : "0";
                str += ((b & 2) == 2) ? "1" : "0";
                str += ((b & 1) == 1) ? "1" : "0";
            }

            // Bits are read most significant first, starting from the weight of the top bit.
            uint val = (uint)(1 << (this.BitsPerSample - 1));
            returnValue = 0;

            for (int i = bitPos; i < bitPos + this.BitsPerSample; i++)
            {
                if (str[i] == '1')
                    returnValue += val;
                val = val >> 1;
            }

            index = index + this.BitsPerSample;
            return returnValue;
        }        
    }
}
