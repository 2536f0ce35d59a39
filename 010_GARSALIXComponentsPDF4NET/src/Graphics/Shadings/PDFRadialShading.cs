/*
 * Builds a PDF radial shading, shading type 3, which blends colour between a start circle and an
 * end circle. Each circle is a centre and a radius kept in fields, and GetCoordinates hands all
 * six numbers out. The colours, blend function, domain and extend flags are written straight into
 * the shading dictionary held by the base class's ShadingObject. The constructor installs a linear
 * Type 2 function first, because the colour setters write into its C0 and C1. Each colour
 * assignment also resets the shading's ColorSpace, so the colour assigned last decides it.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shadings
{
    using System;
    using GARSALIX.Components.PDF4NET.Cos;
    using GARSALIX.Components.PDF4NET.Functions;

    public class PDFRadialShading : PDFShading
    {
        /// <summary>
        /// Blend function stored under /Function; StartColor and EndColor write their components
        /// into it, so it has to be set before either colour.
        /// </summary>
        private PDFFunction function;
        private PDFPoint startCircleCenter;
        /// <summary>
        /// Radii are never negative: both setters clamp below zero, and an unset radius stays 0.0.
        /// </summary>
        private double startCircleRadius;
        private PDFPoint endCircleCenter;
        private double endCircleRadius;
        private PDFDeviceColor startColor;
        private PDFDeviceColor endColor;

        /// <summary>
        /// Exponent 1.0 gives linear interpolation from C0 at t = 0 to C1 at t = 1 across the
        /// domain [0, 1].
        /// </summary>
        public PDFRadialShading()
        {
            ShadingObject.Dictionary.SetInteger("/ShadingType", 3);

            PDFType2Function function = new PDFType2Function();
            function.Domain = new double[] { 0.0, 1.0 };
            function.Exponent = 1.0;
            // Assigned before the colours, whose setters cast Function to PDFType2Function and
            // would have nothing to write into otherwise.
            Function = function;

            StartColor = new PDFRgbColor((byte)0, (byte)0, (byte)0);
            EndColor = new PDFRgbColor((byte)1, (byte)1, (byte)1);
        }

        /// <summary>
        /// Gives the two circles x0 y0 r0 x1 y1 r1 (centres at the origin when unset).
        /// </summary>
        internal override double[] GetCoordinates()
        {
            PDFPoint start = startCircleCenter ?? new PDFPoint();
            PDFPoint end = endCircleCenter ?? new PDFPoint();
            return new double[] { start.X, start.Y, startCircleRadius, end.X, end.Y, endCircleRadius };
        }

        /// <summary>
        /// A replacement function's dictionary goes under /Function, but the current C0 and C1 are
        /// not carried into it, and the colour setters expect a PDFType2Function.
        /// </summary>
        internal PDFFunction Function
        {
            get { return function; }
            set 
            {
                if (value == null)
                {
                    throw new System.ArgumentNullException("Function", "Function cannot be null.");
                }
                function = value;
                ShadingObject.Dictionary["/Function"] = function.Dictionary;
            }
        }

        /// <summary>
        /// Stored only in the field; the dictionary is not touched and an unset centre reads back
        /// as null.
        /// </summary>
        public PDFPoint StartCircleCenter
        {
            get
            {
                return startCircleCenter;
            }
            set
            {
                startCircleCenter = value;
            }
        }

        public double StartCircleRadius
        {
            get
            {
                return startCircleRadius;
            }
            set
            {
                // Negative values are clamped rather than rejected: assigning -5.0 stores 0.0.
                if (value < 0.0)
                {
                    value = 0.0;
                }
                startCircleRadius = value;
            }
        }

        public PDFPoint EndCircleCenter
        {
            get
            {
                return endCircleCenter;
            }
            set
            {
                endCircleCenter = value;
            }
        }

        public double EndCircleRadius
        {
            get
            {
                return endCircleRadius;
            }
            set
            {
                // Same clamp as StartCircleRadius: -2.5 becomes 0.0, while 0.0 itself is kept.
                if (value < 0.0)
                {
                    value = 0.0;
                }
                endCircleRadius = value;
            }
        }

        /// <summary>
        /// Reads the shading dictionary's /Domain, not the function's own domain; absent gives
        /// null.
        /// </summary>
        public double[] Domain
        {
            get
            {
                double[] domain = null;
                PDFArray domainArray = ShadingObject.Dictionary.GetArray("/Domain", null);
                if (domainArray != null)
                {
                    domain = domainArray.ToDoubleArray();
                }
                return domain;
            }
            set
            {
                if (value != null)
                {
                    // Null skips the checks and removes the entry; any length other than two
                    // throws before anything is written.
                    if (value.Length != 2)
                    {
                        throw new ArgumentOutOfRangeException("Domain", "Domain array must have 2 elements.");
                    }

                    // Both bounds are clamped into [0, 1] in the caller's own array, so { -1.0,
                    // 1.5 } ends up as { 0.0, 1.0 } in the dictionary and in the array passed in.
                    if (value[0] < 0.0)
                    {
                        value[0] = 0.0;
                    }
                    if (value[0] > 1.0)
                    {
                        value[0] = 1.0;
                    }

                    if (value[1] < 0.0)
                    {
                        value[1] = 0.0;
                    }
                    if (value[1] > 1.0)
                    {
                        value[1] = 1.0;
                    }

                    ShadingObject.Dictionary["/Domain"] = new PDFArray(value);
                }
                else
                {
                    // Null removes /Domain instead of writing an empty array.
                    ShadingObject.Dictionary.Remove("/Domain");
                }
            }
        }

        public PDFDeviceColor StartColor
        {
            get
            {
                return startColor;
            }
            set
            {
                if (value == null)
                {
                    throw new System.ArgumentNullException("StartColor", "StartColor cannot be null.");
                }
                startColor = value;
                // ColorSpace tracks this colour, so mixing colour spaces leaves the shading in the
                // space of the colour assigned last.
                ColorSpace = startColor.ColorSpace;

                PDFType2Function pdfFunction = Function as PDFType2Function;
                // These components become C0, the colour at the start circle.
                pdfFunction.C0 = startColor.ToColorComponents();
            }
        }

        public PDFDeviceColor EndColor
        {
            get
            {
                return endColor;
            }
            set
            {
                if (value == null)
                {
                    throw new System.ArgumentNullException("EndColor", "EndColor cannot be null.");
                }
                endColor = value;
                ColorSpace = endColor.ColorSpace;

                PDFType2Function pdfFunction = Function as PDFType2Function;
                // These components become C1, the colour at the end circle.
                pdfFunction.C1 = endColor.ToColorComponents();
            }
        }

        /// <summary>
        /// Reads false unless /Extend has at least two entries and the first is a PDFBoolean; a
        /// one-entry array also reads false.
        /// </summary>
        public bool ExtendStart
        {
            get
            {
                bool extendStart = false;
                PDFArray extendArray = ShadingObject.Dictionary.GetArray("/Extend", null);
                if ((extendArray != null) && (extendArray.Length >= 2))
                {
                    PDFBoolean pdfBoolean = extendArray[0] as PDFBoolean;
                    if (pdfBoolean != null)
                    {
                        extendStart = pdfBoolean.Value;
                    }
                }
                return extendStart;
            }
            set
            {
                // A missing /Extend becomes [false false] and a one-entry array is padded to two,
                // so index 0 always exists; setting ExtendStart to true on a new shading stores
                // [true false].
                PDFArray extendArray = ShadingObject.Dictionary.GetArray("/Extend", null);
                if (extendArray == null)
                {
                    extendArray = new PDFArray();
                    extendArray.Add(new PDFBoolean(false));
                    extendArray.Add(new PDFBoolean(false));
                    ShadingObject.Dictionary["/Extend"] = extendArray;
                }
                if (extendArray.Length == 1)
                {
                    extendArray.Add(new PDFBoolean(false));
                }
                if (extendArray != null)
                {
                    extendArray[0] = new PDFBoolean(value);
                }
            }
        }

        /// <summary>
        /// Same handling as ExtendStart but on the second /Extend entry; setting only ExtendEnd to
        /// true gives [false true].
        /// </summary>
        public bool ExtendEnd
        {
            get
            {
                bool extendEnd = false;
                PDFArray extendArray = ShadingObject.Dictionary.GetArray("/Extend", null);
                if ((extendArray != null) && (extendArray.Length >= 2))
                {
                    PDFBoolean pdfBoolean = extendArray[1] as PDFBoolean;
                    if (pdfBoolean != null)
                    {
                        extendEnd = pdfBoolean.Value;
                    }
                }
                return extendEnd;
            }
            set
            {
                PDFArray extendArray = ShadingObject.Dictionary.GetArray("/Extend", null);
                if (extendArray == null)
                {
                    extendArray = new PDFArray();
                    extendArray.Add(new PDFBoolean(false));
                    extendArray.Add(new PDFBoolean(false));
                    ShadingObject.Dictionary["/Extend"] = extendArray;
                }
                if (extendArray.Length == 1)
                {
                    extendArray.Add(new PDFBoolean(false));
                }
                if (extendArray != null)
                {
                    extendArray[1] = new PDFBoolean(value);
                }
            }
        }
    }
}
