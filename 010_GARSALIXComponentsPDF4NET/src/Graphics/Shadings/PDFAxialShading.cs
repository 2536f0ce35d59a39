/*
 * Builds a PDF axial shading, shading type 2, which blends colour along the line from a start
 * point to an end point. The colours, blend function, domain and extend flags are written straight
 * into the shading dictionary held by the base class's ShadingObject. The two points stay in
 * fields and reach the output only through GetCoordinates. The constructor installs a linear Type
 * 2 function before it assigns the default colours, because the colour setters write their
 * components into that function's C0 and C1. Each colour assignment also switches the shading's
 * ColorSpace, so the colour assigned last decides it.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.Shadings
{
    using System;
    using GARSALIX.Components.PDF4NET.Cos;
    using GARSALIX.Components.PDF4NET.Functions;

    public class PDFAxialShading : PDFShading
    {
        /// <summary>
        /// Blend function whose dictionary is stored under /Function; the StartColor and EndColor
        /// setters write into it.
        /// </summary>
        private PDFFunction function;
        private PDFPoint startPoint;
        private PDFPoint endPoint;
        private PDFDeviceColor startColor;
        private PDFDeviceColor endColor;

        /// <summary>
        /// An exponent of 1.0 makes the Type 2 function interpolate linearly from C0 at t = 0 to C1
        /// at t = 1 over the domain [0, 1].
        /// </summary>
        public PDFAxialShading()
        {
            ShadingObject.Dictionary.SetInteger("/ShadingType", 2);

            PDFType2Function function = new PDFType2Function();
            function.Domain = new double[] { 0.0, 1.0 };
            function.Exponent = 1.0;
            // Function must be set before the colours: their setters cast it to PDFType2Function
            // and write C0 and C1 into it, so they need it to exist first.
            Function = function;

            StartColor = new PDFRgbColor((byte)0, (byte)0, (byte)0);
            EndColor = new PDFRgbColor((byte)1, (byte)1, (byte)1);
        }

        /// <summary>
        /// Gives the axis x0 y0 x1 y1 from the start and end points (the origin when unset).
        /// </summary>
        internal override double[] GetCoordinates()
        {
            PDFPoint start = startPoint ?? new PDFPoint();
            PDFPoint end = endPoint ?? new PDFPoint();
            return new double[] { start.X, start.Y, end.X, end.Y };
        }

        /// <summary>
        /// Setting a function stores its dictionary under /Function, but C0 and C1 are not copied
        /// from the previous function, and the colour setters expect a PDFType2Function here.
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
        /// The setter only stores the field and leaves the shading dictionary unchanged; an unset
        /// point reads back as null.
        /// </summary>
        public PDFPoint StartPoint
        {
            get
            {
                return startPoint;
            }
            set
            {
                startPoint = value;
            }
        }

        public PDFPoint EndPoint
        {
            get
            {
                return endPoint;
            }
            set
            {
                endPoint = value;
            }
        }

        /// <summary>
        /// Unlike the function's own domain set in the constructor, this is the shading
        /// dictionary's /Domain; the getter returns null when the entry is absent.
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
                    // A null value skips these checks and removes the entry; any other length than
                    // two throws before anything is written.
                    if (value.Length != 2)
                    {
                        throw new ArgumentOutOfRangeException("Domain", "Domain array must have 2 elements.");
                    }

                    // Each bound is clamped into [0, 1] inside the caller's own array, so { -0.5,
                    // 2.0 } is stored, and left in the caller's array, as { 0.0, 1.0 }.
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
                    // Null clears /Domain instead of storing an empty array.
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
                // ColorSpace follows this colour, so when the two colours come from different
                // spaces the shading takes the space of whichever colour was assigned last.
                ColorSpace = startColor.ColorSpace;

                PDFType2Function pdfFunction = Function as PDFType2Function;
                // The colour's components become C0, the function's output at the start of its
                // domain.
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
                // The colour's components become C1, the function's output at the end of its
                // domain.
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
                // A missing /Extend is created as [false false] and a one-entry array is padded to
                // two, so each flag has its own slot; setting ExtendStart to true on a new shading
                // stores [true false].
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
        /// Mirrors ExtendStart on the second /Extend entry: a new shading with only ExtendEnd set
        /// to true stores [false true].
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
