/*
 * Supplies a run of named spot colors as static properties, each built on demand as a separation
 * color. Every getter takes the same path: a Type 2 (exponential interpolation) function gets four
 * output values in C1, a new separation color space receives a colorant name and that function as
 * its tint transform, and the color space is wrapped in a new PDFPantoneColor. Nothing is cached
 * or shared, so each read allocates fresh objects, and a change made to one returned color never
 * reaches another. The properties hold no state and need no particular call order.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    using GARSALIX.Components.PDF4NET.Functions;

    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// Under Type 2 interpolation the output at tint 1 equals C1 whatever the exponent, so full
        /// tint here gives about {0, 0.02, 0.08, 0.1}, while lower tints move toward the function's
        /// C0.
        /// </summary>
        public static PDFPantoneColor PANTONE7534
        {
            get
            {
                // C1 is filled before the function is attached to the color space, so the returned
                // color carries a complete tint transform from the start.
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The number of entries in C1 sets the function's output count to four, and the
                // alternate space that tints are converted into must take that many components.
                tintTransform.C1 = new double[] { 0.0, 0.019999999552965164, 0.079999998211860657, 0.10000000149011612 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                // The colorant string names the separation in the written document. Two colors
                // with the same string address the same colorant, and a changed string addresses a
                // different one.
                colorSpace.Colorant = "PANTONE 7534 C";
                colorSpace.TintTransform = tintTransform;
                // A new wrapper is built on each read, so callers may change the result without
                // affecting later reads of this property.
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Built like the entry above with heavier outputs: full tint gives about {0, 0.03, 0.15,
        /// 0.2}, whose fourth value is double that of 7534.
        /// </summary>
        public static PDFPantoneColor PANTONE7535
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.029999999329447746, 0.15000000596046448, 0.20000000298023224 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7535 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0, 0.04, 0.22, 0.32}. The first output is zero at full tint in
        /// all three of 7534, 7535 and this entry.
        /// </summary>
        public static PDFPantoneColor PANTONE7536
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.039999999105930328, 0.21999999880790711, 0.31999999284744263 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7536 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Here the first output becomes nonzero and the second is zero: full tint gives about
        /// {0.03, 0, 0.1, 0.2}.
        /// </summary>
        public static PDFPantoneColor PANTONE7537
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.029999999329447746, 0.0, 0.10000000149011612, 0.20000000298023224 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7537 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.09, 0, 0.13, 0.3}. This keeps 7537's zero second output and
        /// raises each of the others.
        /// </summary>
        public static PDFPantoneColor PANTONE7538
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.090000003576278687, 0.0, 0.12999999523162842, 0.30000001192092896 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7538 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.02, 0, 0.09, 0.36}. Its fourth output is the largest of 7537 to
        /// 7539, even though its first and third are smaller than 7538's.
        /// </summary>
        public static PDFPantoneColor PANTONE7539
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.019999999552965164, 0.0, 0.090000003576278687, 0.36000001430511475 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7539 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Only the fourth output is nonzero at full tint: {0, 0, 0, 0.72}.
        /// </summary>
        public static PDFPantoneColor PANTONE7540
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The three zeros mean tint 1 puts nothing into the first three components of the
                // alternate space.
                tintTransform.C1 = new double[] { 0.0, 0.0, 0.0, 0.72000002861022949 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7540 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// This is the lightest entry of the 75xx group: full tint gives about {0.02, 0, 0, 0.05},
        /// with both middle outputs zero.
        /// </summary>
        public static PDFPantoneColor PANTONE7541
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.019999999552965164, 0.0, 0.0, 0.05000000074505806 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7541 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.1, 0, 0.03, 0.16}. The second output stays zero, as it does
        /// from 7537 through 7541.
        /// </summary>
        public static PDFPantoneColor PANTONE7542
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.10000000149011612, 0.0, 0.029999999329447746, 0.15999999642372131 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7542 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.07, 0, 0, 0.3}, the same pattern of zero middle outputs as 7541
        /// but with a heavier fourth value.
        /// </summary>
        public static PDFPantoneColor PANTONE7543
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.070000000298023224, 0.0, 0.0, 0.30000001192092896 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7543 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.1, 0.01, 0, 0.4}. From here to 7547 the third output is zero
        /// and the second is nonzero.
        /// </summary>
        public static PDFPantoneColor PANTONE7544
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.10000000149011612, 0.0099999997764825821, 0.0, 0.40000000596046448 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7544 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.23, 0.02, 0, 0.63}, and each nonzero output is above 7544's.
        /// </summary>
        public static PDFPantoneColor PANTONE7545
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.23000000417232513, 0.019999999552965164, 0.0, 0.62999999523162842 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7545 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.33, 0.04, 0, 0.72}. The fourth output matches 7540's 0.72, but
        /// here two other outputs are mixed in.
        /// </summary>
        public static PDFPantoneColor PANTONE7546
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.33000001311302185, 0.039999999105930328, 0.0, 0.72000002861022949 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7546 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.35, 0.04, 0, 0.94}, the largest fourth output in this group of
        /// properties.
        /// </summary>
        public static PDFPantoneColor PANTONE7547
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.34999999403953552, 0.039999999105930328, 0.0, 0.93999999761581421 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 7547 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// The three-digit entries start here. Full tint gives {0.9, 0.05, 0.05, 0}, and the fourth
        /// output is zero in every entry from 801 to 814.
        /// </summary>
        public static PDFPantoneColor PANTONE801
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.89999997615814209, 0.05000000074505806, 0.05000000074505806, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 801 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives about {0.35, 0, 0.6, 0}, so two of the four outputs are nonzero.
        /// </summary>
        public static PDFPantoneColor PANTONE802
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.34999999403953552, 0.0, 0.60000002384185791, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 802 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Only the third output is nonzero: full tint gives {0, 0, 0.7, 0}.
        /// </summary>
        public static PDFPantoneColor PANTONE803
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.0, 0.69999998807907104, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 803 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0, 0.2, 0.35, 0}, with only the middle two outputs in use.
        /// </summary>
        public static PDFPantoneColor PANTONE804
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.20000000298023224, 0.34999999403953552, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 804 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0, 0.4, 0.25, 0}. Compared with 804, the second output is heavier and
        /// the third is lighter.
        /// </summary>
        public static PDFPantoneColor PANTONE805
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.40000000596046448, 0.25, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 805 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Only the second output is set, at exactly 0.5, so full tint gives {0, 0.5, 0, 0}.
        /// </summary>
        public static PDFPantoneColor PANTONE806
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Because C1 is 0.5 rather than 1, even full tint leaves this component at half of
                // its range.
                tintTransform.C1 = new double[] { 0.0, 0.5, 0.0, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 806 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.15, 0.75, 0, 0}.
        /// </summary>
        public static PDFPantoneColor PANTONE807
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.15000000596046448, 0.75, 0.0, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 807 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.8, 0, 0.4, 0}.
        /// </summary>
        public static PDFPantoneColor PANTONE808
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.80000001192092896, 0.0, 0.40000000596046448, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 808 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.1, 0, 1, 0}. The third output of 1.0 is the largest single value in
        /// any C1 of this group.
        /// </summary>
        public static PDFPantoneColor PANTONE809
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // A C1 entry of 1.0 drives that component to the top of its range at full tint.
                tintTransform.C1 = new double[] { 0.10000000149011612, 0.0, 1.0, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 809 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0, 0.1, 0.35, 0}: the same third output as 804 with half of its second.
        /// </summary>
        public static PDFPantoneColor PANTONE810
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.10000000149011612, 0.34999999403953552, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 810 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// The second and third outputs are equal at full tint: {0, 0.25, 0.25, 0}.
        /// </summary>
        public static PDFPantoneColor PANTONE811
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.25, 0.25, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 811 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0, 0.5, 0.15, 0}, which is 806's values with a third output of 0.15
        /// added.
        /// </summary>
        public static PDFPantoneColor PANTONE812
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.5, 0.15000000596046448, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 812 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Only the second output is set: {0, 0.7, 0, 0}. Compare 803, which puts the same 0.7 in
        /// the third output.
        /// </summary>
        public static PDFPantoneColor PANTONE813
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.69999998807907104, 0.0, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 813 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.55, 0.6, 0, 0}: the first two outputs are nonzero and the last two
        /// are zero.
        /// </summary>
        public static PDFPantoneColor PANTONE814
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.55000001192092896, 0.60000002384185791, 0.0, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 814 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// All four outputs are nonzero here: full tint gives {0.2, 0.25, 0.6, 0.25}.
        /// </summary>
        public static PDFPantoneColor PANTONE871
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.20000000298023224, 0.25, 0.60000002384185791, 0.25 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 871 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.2, 0.3, 0.7, 0.15}, with all four outputs nonzero as in 871.
        /// </summary>
        public static PDFPantoneColor PANTONE872
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.20000000298023224, 0.30000001192092896, 0.69999998807907104, 0.15000000596046448 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 872 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.3, 0.3, 0.6, 0.1}, with equal first and second outputs.
        /// </summary>
        public static PDFPantoneColor PANTONE873
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.30000001192092896, 0.30000001192092896, 0.60000002384185791, 0.10000000149011612 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 873 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0, 0.2, 0.5, 0.3}, so the first output is zero.
        /// </summary>
        public static PDFPantoneColor PANTONE874
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.20000000298023224, 0.5, 0.30000001192092896 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 874 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.3, 0.4, 0.7, 0}, so the fourth output is zero.
        /// </summary>
        public static PDFPantoneColor PANTONE875
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.30000001192092896, 0.40000000596046448, 0.69999998807907104, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 875 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.3, 0.5, 0.85, 0}: the same first output as 875, with the second and
        /// third raised.
        /// </summary>
        public static PDFPantoneColor PANTONE876
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.30000001192092896, 0.5, 0.85000002384185791, 0.0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 876 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Only the fourth output is set: {0, 0, 0, 0.4}. It has the same shape as 7540 at a lower
        /// value.
        /// </summary>
        public static PDFPantoneColor PANTONE877
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.0, 0.0, 0.40000000596046448 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 877 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.3, 0.25, 0.4, 0.2}, with all four outputs nonzero.
        /// </summary>
        public static PDFPantoneColor PANTONE8003
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.30000001192092896, 0.25, 0.40000000596046448, 0.20000000298023224 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 8003 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0, 0.2, 0.3, 0.25}.
        /// </summary>
        public static PDFPantoneColor PANTONE8021
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.0, 0.20000000298023224, 0.30000001192092896, 0.25 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 8021 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.05, 0.35, 0.15, 0.25}.
        /// </summary>
        public static PDFPantoneColor PANTONE8062
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.05000000074505806, 0.34999999403953552, 0.15000000596046448, 0.25 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 8062 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.1, 0.15, 0.05, 0.2}, and no output goes above 0.2.
        /// </summary>
        public static PDFPantoneColor PANTONE8100
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.10000000149011612, 0.15000000596046448, 0.05000000074505806, 0.20000000298023224 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 8100 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.25, 0, 0, 0.25}, with equal first and fourth outputs.
        /// </summary>
        public static PDFPantoneColor PANTONE8201
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.25, 0.0, 0.0, 0.25 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 8201 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.35, 0, 0.2, 0.25}.
        /// </summary>
        public static PDFPantoneColor PANTONE8281
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.34999999403953552, 0.0, 0.20000000298023224, 0.25 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 8281 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Full tint gives {0.2, 0, 0.3, 0.25}. This entry, 8201 and 8281 share a zero second
        /// output and a fourth output of 0.25.
        /// </summary>
        public static PDFPantoneColor PANTONE8321
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                tintTransform.C1 = new double[] { 0.20000000298023224, 0.0, 0.30000001192092896, 0.25 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 8321 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
    }
}
