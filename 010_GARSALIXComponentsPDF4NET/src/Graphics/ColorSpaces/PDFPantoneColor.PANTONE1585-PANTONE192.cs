/*
 * Supplies named Pantone colors as static read-only properties of PDFPantoneColor, each a
 * separation color whose colorant is the Pantone name. Every getter follows the same three steps.
 * It builds a PDFType2Function with a four-entry C1 array, attaches it as the tint transform of a
 * new PDFSeparationColorSpace whose colorant string is set, then passes that space to the
 * PDFPantoneColor constructor. No state is shared between properties or between calls, and each
 * read allocates a new function, space and color. Under the PDF Type 2 function definition the
 * output at tint 1.0 equals C1, so each array holds the full-strength values.
 */
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    /// <summary>
    /// Predefined Pantone colors.
    /// This is not a standard color space: each color is a separation color space
    /// (see PDFSeparationColor) named after the Pantone colorant, whose tint transform
    /// is a Type 2 function mapping the tint to fixed four-component values.
    /// </summary>
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// Gets the PDF pantone1585 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1585
        {
            // Nothing is cached. Each read runs this body again and returns a new PDFPantoneColor,
            // so two reads never share an instance, and changing one returned color leaves later
            // reads unaffected.
            get
            {
                // The Boolean argument is passed through unchanged, and its meaning lies in
                // PDFType2Function. At tint 1.0 a Type 2 function outputs exactly C1 whatever its
                // exponent, since 1 raised to any power is 1. The C1 literals are the
                // single-precision values of the two-decimal figures in the comment, widened to
                // double: 0.56 becomes 0.5600000023841858 and 0.9 becomes 0.8999999761581421.
                var oPDFFunction = new PDFType2Function(true);
          
                //C1: 0.0 0.56 0.9 0.0                
                oPDFFunction.C1 = new double[] { 0, 0.5600000023841858, 0.8999999761581421, 0 };

                // The space is fully filled in before it reaches the PDFPantoneColor constructor,
                // so the color receives a space whose colorant and tint transform are both already
                // set.
                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                // The colorant string is the property's number with "PANTONE " before it and " C"
                // after it, so PANTONE1585 maps to "PANTONE 1585 C". Every property in this class
                // follows the same pattern.
                oPDFSeparationColorSpace.Colorant = "PANTONE 1585 C";
                // The function object is stored on the space, so the C1 array set above is what
                // the tint transform yields at full tint.
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                // The configured separation space is the only input the constructor gets here;
                // this getter sets nothing else on the color.
                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }
        /// <summary>
        /// Gets the PDF pantone1595 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1595
        {
            get
            {
                // C1 differs from PANTONE1585 in each of its last three entries: 0.59, 1 and 0.05
                // instead of 0.56, 0.9 and 0. The value 1 is exact in both float and double, so it
                // carries no extra digits, while 0.05 is stored as 0.05000000074505806.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0 0.59 1 0.05                
                oPDFFunction.C1 = new double[] { 0, 0.5899999737739563, 1, 0.05000000074505806 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                // Colorant name and property name are paired only by hand; nothing in the getter
                // derives one from the other, so both must be edited together.
                oPDFSeparationColorSpace.Colorant = "PANTONE 1595 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1605 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1605
        {
            get
            {
                // Shares 0.56 in the second entry with PANTONE1585 but raises the third to 1 and
                // the fourth to 0.3, which is stored as 0.30000001192092896.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0 0.56 1.0 0.3 
                oPDFFunction.C1 = new double[] { 0, 0.5600000023841858, 1, 0.30000001192092896 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1605 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1615 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1615
        {
            get
            {
                // Differs from PANTONE1605 only in the fourth entry, 0.43 (0.4300000071525574)
                // instead of 0.3, so at full tint the two outputs match in their first three
                // components.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.56 1.0 0.43
                oPDFFunction.C1 = new double[] { 0, 0.5600000023841858, 1, 0.4300000071525574};

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1615 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone162 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE162
        {
            get
            {
                // C1 is 0, 0.15, 0.22, 0. Single precision rounds 0.15 up to 0.15000000596046448
                // and 0.22 down to 0.2199999988079071, so the stored digits can lie on either side
                // of the written figure.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0 0.15 0.22 0
                oPDFFunction.C1 = new double[] { 0, 0.15000000596046448, 0.2199999988079071, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 162 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone163 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE163
        {
            get
            {
                // The third entry, 0.44, is twice the 0.22 of PANTONE162, while the second, 0.31,
                // is not quite twice 0.15. Each array is written out on its own rather than
                // derived from a neighbour.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0 0.31 0.44 0
                oPDFFunction.C1 = new double[] { 0, 0.3100000023841858, 0.4399999976158142, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 163 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                // The new space is handed straight to the constructor; this getter keeps no other
                // reference to it once it returns.
                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone164 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE164
        {
            get
            {
                // C1 is 0, 0.46, 0.73, 0, with 0.46 held as 0.46000000834465027 and 0.73 as
                // 0.7300000190734863.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0 0.46 0.73 0.0
                oPDFFunction.C1 = new double[] { 0, 0.46000000834465027, 0.7300000190734863, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 164 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone165 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE165
        {
            get
            {
                // The fourth entry stays 0, as in PANTONE162 through PANTONE164. Both 0.59 and
                // 0.96 round down in single precision, to 0.5899999737739563 and
                // 0.9599999785423279.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.59 0.96 0.0
                oPDFFunction.C1 = new double[] { 0, 0.5899999737739563, 0.9599999785423279, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 165 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone166 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE166
        {
            get
            {
                // The third entry reaches 1 here for the first time in the 162 to 166 run; the
                // second, 0.64, is held as 0.6399999856948853.
                var oPDFFunction = new PDFType2Function(true);
             
                //C1: 0 0.64 1 0
                oPDFFunction.C1 = new double[] { 0, 0.6399999856948853, 1, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 166 C";
                // Each colorant name in this class is used by exactly one property. If two
                // properties shared a name with different C1 arrays, one separation name would
                // carry two sets of values.
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone167 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE167
        {
            get
            {
                // Close to PANTONE166 but with a fourth entry of 0.17 (0.17000000178813934); the
                // second entry, 0.6, is stored as 0.6000000238418579.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.6 1.0 0.17
                oPDFFunction.C1 = new double[] { 0, 0.6000000238418579, 1, 0.17000000178813934 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 167 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone168 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE168
        {
            get
            {
                // Has the largest fourth entry of the 162 to 168 run, 0.59 stored as
                // 0.5899999737739563; the second entry, 0.57, is held as 0.5699999928474426.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.57  1.0 0.59
                oPDFFunction.C1 = new double[] { 0, 0.5699999928474426, 1, 0.5899999737739563 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 168 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1625 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1625
        {
            get
            {
                // Back to a zero fourth entry: C1 is 0, 0.31, 0.37, 0, and 0.37 is stored as
                // 0.3700000047683716.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.31 0.37 0.0
                oPDFFunction.C1 = new double[] { 0, 0.3100000023841858, 0.3700000047683716, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1625 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1635 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1635
        {
            get
            {
                // The literals 0.38999998569488525 and 0.47999998927116394 are 0.39 and 0.48
                // rounded down in single precision. They match the comment's figures once rounded
                // to two decimals.
                var oPDFFunction = new PDFType2Function(true);
                
                //C1: 0.0 0.39 0.48 0.0
                oPDFFunction.C1 = new double[] { 0, 0.38999998569488525,0.47999998927116394, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1635 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1645 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1645
        {
            get
            {
                // 0.49 and 0.66 round up in single precision, giving 0.49000000953674316 and
                // 0.6600000262260437.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.49 0.66 0.0
                oPDFFunction.C1 = new double[] { 0, 0.49000000953674316, 0.6600000262260437, 0 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1645 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1655 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1655
        {
            get
            {
                // The second and third entries rise to 0.63 and 0.91 (0.6299999952316284 and
                // 0.9100000262260437), while the fourth stays 0.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.63 0.91 0.0
                oPDFFunction.C1 = new double[] { 0,  0.6299999952316284, 0.9100000262260437, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1655 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1665 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1665
        {
            get
            {
                // C1 is 0, 0.68, 1, 0, with 0.68 held as 0.6800000071525574. PANTONE1685 keeps
                // these first three entries and adds a fourth of 0.44.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.68 1.0 0.0
                oPDFFunction.C1 = new double[] { 0, 0.6800000071525574, 1, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1665 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1675 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1675
        {
            get
            {
                // Built the same way as its neighbours; only the C1 array and the colorant name
                // set this color apart.
                var oPDFFunction = new PDFType2Function(true);

                // The four components are 0, 0.67, 1 and 0.28. The second and fourth are their
                // single-precision values, 0.6700000166893005 and 0.2800000011920929, and the
                // third is the exact 1.
                oPDFFunction.C1 = new double[] { 0, 0.6700000166893005, 1, 0.2800000011920929 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1675 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1685 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1685
        {
            get
            {
                // Same second and third entries as PANTONE1665; the fourth, 0.44, is stored as
                // 0.4399999976158142.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0 0.68 1 0.44
                oPDFFunction.C1 = new double[] { 0, 0.6800000071525574, 1, 0.4399999976158142 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1685 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone169 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE169
        {
            get
            {
                // The second and third entries are equal, both 0.2 stored as 0.20000000298023224,
                // so at full tint those two output components match.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.2 0.2 0.0
                oPDFFunction.C1 = new double[] { 0, 0.20000000298023224,0.20000000298023224, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 169 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone170 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE170
        {
            get
            {
                // C1 is 0, 0.4, 0.44, 0, and float rounding turns 0.4 into 0.4000000059604645.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.4 0.44 0.0
                oPDFFunction.C1 = new double[] { 0, 0.4000000059604645, 0.4399999976158142, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 170 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone171 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE171
        {
            get
            {
                // 0.53 rounds down to 0.5299999713897705 and 0.68 rounds up to 0.6800000071525574.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.53 0.68 0.0
                oPDFFunction.C1 = new double[] { 0, 0.5299999713897705, 0.6800000071525574, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 171 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone172 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE172
        {
            get
            {
                // Both middle entries exceed PANTONE171's: 0.66 against 0.53, and 0.88
                // (0.8799999952316284) against 0.68.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.66 0.88 0.0
                oPDFFunction.C1 = new double[] { 0, 0.6600000262260437, 0.8799999952316284, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 172 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone173 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE173
        {
            get
            {
                // The fourth entry, 0.04, is stored as 0.03999999910593033. It also appears in
                // PANTONE1797 and PANTONE186 and is the smallest non-zero fourth value in this
                // class.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0 0.69 1  0.04
                oPDFFunction.C1 = new double[] { 0, 0.6899999976158142, 1, 0.03999999910593033 };

                var oPDFSeparationColorSpace = new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 173 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone174 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE174
        {
            get
            {
                // 0.7 is stored as 0.699999988079071 and 0.36 as 0.36000001430511475.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.7 1.00 0.36
                oPDFFunction.C1 = new double[] { 0, 0.699999988079071, 1, 0.36000001430511475 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 174 C";
                // At tint 1.0 this transform returns C1 exactly, so for this color the
                // full-strength output is 0, 0.7, 1, 0.36 in their float-rounded forms.
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone175 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE175
        {
            get
            {
                // The fourth entry, 0.6 (0.6000000238418579), is the largest among PANTONE173 to
                // PANTONE175; the second entry, 0.65, is held as 0.6499999761581421.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.65 1.0 0.6
                oPDFFunction.C1 = new double[] { 0, 0.6499999761581421, 1, 0.6000000238418579 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 175 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone176 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE176
        {
            get
            {
                // 0.25 is exact in binary and so has no extra digits, unlike 0.18, which becomes
                // 0.18000000715255737.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.25 0.18 0
                oPDFFunction.C1 = new double[] { 0, 0.25, 0.18000000715255737, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 176 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone177 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE177
        {
            get
            {
                // The third entry, 0.4, is below the second, 0.45 (0.44999998807907104). The
                // getter checks no ordering among components, so any such pattern is accepted.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.45 0.4 0.0
                oPDFFunction.C1 = new double[] { 0, 0.44999998807907104, 0.4000000059604645, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 177 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone178 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE178
        {
            get
            {
                // C1 is 0, 0.59, 0.56, 0, using the same float-rounded literals found in other
                // colors here: 0.5899999737739563 and 0.5600000023841858.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.59 0.56 0.0
                oPDFFunction.C1 = new double[] { 0, 0.5899999737739563, 0.5600000023841858, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 178 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone179 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE179
        {
            get
            {
                // C1 is 0, 0.79, 1, 0, with 0.79 held as 0.7900000214576721. PANTONE180 keeps
                // these three entries and adds 0.11 as the fourth.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.79 1.0 0.0
                oPDFFunction.C1 = new double[] { 0, 0.7900000214576721, 1, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 179 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone180 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE180
        {
            get
            {
                // 0.11 is held as 0.10999999940395355, rounded down in single precision.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.79  1.0 0.11
                oPDFFunction.C1 = new double[] { 0, 0.7900000214576721, 1, 0.10999999940395355 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 180 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone181 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE181
        {
            get
            {
                // 0.74 and 0.47 round to 0.7400000095367432 and 0.4699999988079071.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.74 1.00 0.47
                oPDFFunction.C1 = new double[] { 0, 0.7400000095367432, 1, 0.4699999988079071 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 181 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1765 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1765
        {
            get
            {
                // 0.38 and 0.21 appear as 0.3799999952316284 and 0.20999999344348907.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.38 0.21 0.0
                oPDFFunction.C1 = new double[] { 0, 0.3799999952316284, 0.20999999344348907, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1765 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1775 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1775
        {
            get
            {
                // 0.47 keeps the same literal as in PANTONE181, and 0.29 rounds down to
                // 0.28999999165534973.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.47 0.29 0.0
                oPDFFunction.C1 = new double[] { 0, 0.4699999988079071, 0.28999999165534973, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1775 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1785 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1785
        {
            get
            {
                // 0.5 is exact in binary, so only 0.67 carries float digits, as
                // 0.6700000166893005.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.67 0.5 0.0
                oPDFFunction.C1 = new double[] { 0, 0.6700000166893005, 0.5, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1785 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1788 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1788
        {
            get
            {
                // 0.84 is held as 0.8399999737739563, and 0.88 reuses 0.8799999952316284.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.84  0.88 0.0
                oPDFFunction.C1 = new double[] { 0, 0.8399999737739563, 0.8799999952316284, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1788 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1795 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1795
        {
            get
            {
                // C1 is 0, 0.94, 1, 0, with 0.94 stored as 0.9399999976158142.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.94  1.0 0.0
              oPDFFunction.C1 = new double[] { 0, 0.9399999976158142, 1, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1795 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1805 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1805
        {
            get
            {
                // 0.91 keeps its rounded form 0.9100000262260437, and 0.23 is stored as
                // 0.23000000417232513.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.91 1.0 0.23
                oPDFFunction.C1 = new double[] { 0, 0.9100000262260437, 1, 0.23000000417232513 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1805 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1815 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1815
        {
            get
            {
                // 0.9 and 0.51 become 0.8999999761581421 and 0.5099999904632568.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.90  1.0 0.51
                oPDFFunction.C1 = new double[] { 0, 0.8999999761581421, 1, 0.5099999904632568 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1815 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1767 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1767
        {
            // This property sits between PANTONE1815 and PANTONE1777, out of numeric order, and
            // callers reach it by name whatever its position. 0.27 is stored as
            // 0.27000001072883606 and 0.12 as 0.11999999731779099.
            get
            {
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.27 0.12 0
                oPDFFunction.C1 = new double[] { 0, 0.27000001072883606, 0.11999999731779099, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1767 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1777 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1777
        {
            get
            {
                // 0.58 and 0.36 round to 0.5799999833106995 and 0.36000001430511475.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.58 0.36 0.0
                oPDFFunction.C1 = new double[] { 0, 0.5799999833106995,0.36000001430511475, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1777 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1787 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1787
        {
            get
            {
                // 0.76 rounds to 0.7599999904632568 and 0.6 to 0.6000000238418579.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.76 0.6 0.0
                oPDFFunction.C1 = new double[] { 0, 0.7599999904632568, 0.6000000238418579, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1787 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1797 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1797
        {
            get
            {
                // The second entry reaches 1. 0.99 is kept as 0.9900000095367432, and the fourth,
                // 0.04, as 0.03999999910593033.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 1.0 0.99 0.04
                oPDFFunction.C1 = new double[] { 0, 1, 0.9900000095367432, 0.03999999910593033 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1797 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1807 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1807
        {
            get
            {
                // Keeps 1 in the second entry, like PANTONE1797; 0.96 and 0.28 round to
                // 0.9599999785423279 and 0.2800000011920929.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 1.0 0.96 0.28
                oPDFFunction.C1 = new double[] { 0, 1, 0.9599999785423279, 0.2800000011920929 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1807 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone1817 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE1817
        {
            get
            {
                // The fourth entry, 0.66, is the largest in the 1767 to 1817 run, where the others
                // are 0, 0, 0, 0.04 and 0.28. Its literal matches the one used in PANTONE1645.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.9  1.0 0.66
                oPDFFunction.C1 = new double[] { 0, 0.8999999761581421, 1, 0.6600000262260437 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 1817 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone182 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE182
        {
            get
            {
                // 0.26 is stored as 0.25999999046325684 and 0.1 as 0.10000000149011612.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.26 0.1 0.0
                oPDFFunction.C1 = new double[] { 0, 0.25999999046325684, 0.10000000149011612, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 182 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone183 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE183
        {
            get
            {
                // 0.46 and 0.21 keep their single-precision forms, 0.46000000834465027 and
                // 0.20999999344348907.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.46 0.21 0.0
                oPDFFunction.C1 = new double[] { 0, 0.46000000834465027, 0.20999999344348907, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 183 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone184 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE184
        {
            get
            {
                // 0.41 rounds down to 0.4099999964237213; the second entry, 0.68, uses the same
                // literal as elsewhere in this class.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.68 0.41 0.0
                oPDFFunction.C1 = new double[] { 0, 0.6800000071525574, 0.4099999964237213, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 184 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone185 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE185
        {
            get
            {
                // 0.91 and 0.76 appear as 0.9100000262260437 and 0.7599999904632568.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.91 0.76 0.0
                oPDFFunction.C1 = new double[] { 0, 0.9100000262260437, 0.7599999904632568, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 185 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone186 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE186
        {
            get
            {
                // C1 is 0, 1, 0.81, 0.04, with 0.81 stored as 0.8100000023841858.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 1.0 0.81 0.04
                oPDFFunction.C1 = new double[] { 0, 1, 0.8100000023841858, 0.03999999910593033 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 186 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone187 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE187
        {
            get
            {
                // Differs from PANTONE186 in the third entry, 0.79 against 0.81, and in the
                // fourth, 0.2 against 0.04.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 1.0 0.79 0.2
                oPDFFunction.C1 = new double[] { 0, 1, 0.7900000214576721, 0.20000000298023224 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 187 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone188 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE188
        {
            get
            {
                // 0.97 rounds to 0.9700000286102295, while the fourth entry, 0.5, is exact.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.97 1.0 0.5
                oPDFFunction.C1 = new double[] { 0, 0.9700000286102295, 1, 0.5 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 188 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone189 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE189
        {
            get
            {
                // The third entry, 0.1, is held as 0.10000000149011612, the same literal used in
                // PANTONE182.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.37 0.1 0.0
                oPDFFunction.C1 = new double[] { 0, 0.3700000047683716, 0.10000000149011612, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 189 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone190 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE190
        {
            get
            {
                // 0.55 becomes 0.550000011920929 and 0.22 becomes 0.2199999988079071.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.55 0.22 0.0
                oPDFFunction.C1 = new double[] { 0, 0.550000011920929, 0.2199999988079071, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 190 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone191 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE191
        {
            get
            {
                // The third entry, 0.38, is half the second, 0.76. Halving a float is exact, so
                // the stored 0.3799999952316284 is exactly half of 0.7599999904632568.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 0.76 0.38 0.0
                oPDFFunction.C1 = new double[] { 0, 0.7599999904632568, 0.3799999952316284, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 191 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                return pantoneColor;
            }
        }

        /// <summary>
        /// Gets the PDF pantone192 color.
        /// </summary>
        /// <value>The PDF color.</value>
        public static PDFPantoneColor PANTONE192
        {
            get
            {
                // C1 is 0, 1, 0.68, 0, and 0.68 reuses the literal 0.6800000071525574.
                var oPDFFunction = new PDFType2Function(true);

                //C1: 0.0 1.0 0.68 0.0
                oPDFFunction.C1 = new double[] { 0, 1, 0.6800000071525574, 0 };

                var oPDFSeparationColorSpace= new PDFSeparationColorSpace();
                oPDFSeparationColorSpace.Colorant = "PANTONE 192 C";
                oPDFSeparationColorSpace.TintTransform = oPDFFunction;

                var pantoneColor = new PDFPantoneColor(oPDFSeparationColorSpace);

                // This getter keeps no reference to the returned color, so the caller holds the
                // only one it creates.
                return pantoneColor;
            }

        }
    }
}
