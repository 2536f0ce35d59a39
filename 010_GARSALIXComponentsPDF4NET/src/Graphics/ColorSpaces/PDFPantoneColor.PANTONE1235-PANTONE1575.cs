/*
 * Builds a set of ready-made spot colors on PDFPantoneColor, all in the same way. Each static
 * getter creates a Type 2 (exponential interpolation) function whose C1 array holds four output
 * values. It makes that function the tint transform of a new separation color space named after
 * the ink, then returns a PDFPantoneColor wrapping that space. No state is shared between getters
 * or between calls: every read builds fresh function, color space and color objects. The Colorant
 * string, not the property name, names the separation, so the two must be kept in step when
 * entries are added or edited.
 */
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// Gets PANTONE 1235 color.
        /// </summary>
        /// <value>
        /// PANTONE 1235 color.
        /// </value>
        public static PDFPantoneColor PANTONE1235
        {
            // A new object graph is built on each read rather than cached, so two reads of
            // PANTONE1235 give distinct instances, and changing one returned color leaves the
            // other and any later read untouched.
            get
            {
                // Every getter in this file passes true to this constructor; a new color should do
                // the same so it is built exactly like the rest.
                PDFType2Function function = new PDFType2Function(true);
                // A PDF Type 2 function computes each output as C0 + t^N × (C1 − C0), so at full
                // tint t = 1 the result is C1 itself whatever C0 and N are. Here that is 0, about
                // 0.29, about 0.91 and 0. The array has four entries, one per output component, as
                // every array in this file does.
                function.C1 = new double[] { 0, (double)0.28999999165534973, (double)0.9100000262260437, 0 };
                // A separate color space per call keeps the colorant and transform set below
                // private to the color returned here.
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                // The name carries a trailing " C" that the property name lacks; this exact string
                // identifies the separation, so a typo yields a differently named ink rather than
                // an error.
                colorSpace.Colorant = "PANTONE 1235 C";
                // Links the function configured above as the tint transform, which makes the C1
                // values the output of this space at full tint.
                colorSpace.TintTransform = function;
                // The returned color holds the color space and function created in this call; no
                // other getter shares them.
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1245 color.
        /// </summary>
        /// <value>
        /// PANTONE 1245 color.
        /// </value>
        public static PDFPantoneColor PANTONE1245
        {
            // Same construction as PANTONE1235; only the C1 values and the colorant string change
            // from here on.
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.28, 1 and about 0.18. Every array in this file starts
                // with 0, and wherever the fourth entry is above zero the third is exactly 1, as
                // here.
                function.C1 = new double[] { 0, (double)0.28000000119209290, 1, (double)0.18000000715255737 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1245 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1255 color.
        /// </summary>
        /// <value>
        /// PANTONE 1255 color.
        /// </value>
        public static PDFPantoneColor PANTONE1255
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Compared with PANTONE1245 the second entry drops slightly, to about 0.27, while
                // the fourth rises from about 0.18 to about 0.34, so full tint gives 0, 0.27, 1,
                // 0.34.
                function.C1 = new double[] { 0, (double)0.27000001072883606, 1, (double)0.34000000357627869 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1255 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1265 color.
        /// </summary>
        /// <value>
        /// PANTONE 1265 color.
        /// </value>
        public static PDFPantoneColor PANTONE1265
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Shares the second and third entries with PANTONE1255 (about 0.27 and 1); only
                // the fourth differs, about 0.51 against 0.34, giving 0, 0.27, 1, 0.51 at full
                // tint.
                function.C1 = new double[] { 0, (double)0.27000001072883606, 1, (double)0.50999999046325684 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1265 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 127 color.
        /// </summary>
        /// <value>
        /// PANTONE 127 color.
        /// </value>
        public static PDFPantoneColor PANTONE127
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The getters are not in numeric order: 127 follows 1265, and 1345 to 1405 later
                // sit between 140 and 141. Full tint here gives 0, about 0.07, 0.5 and 0; this
                // second entry is the smallest in the file.
                function.C1 = new double[] { 0, (double)0.07000000029802322, (double)0.5, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 127 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 128 color.
        /// </summary>
        /// <value>
        /// PANTONE 128 color.
        /// </value>
        public static PDFPantoneColor PANTONE128
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.11, about 0.65 and 0; both middle values exceed
                // PANTONE127's 0.07 and 0.5, and the fourth stays 0.
                function.C1 = new double[] { 0, (double)0.10999999940395355, (double)0.6499999761581421, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 128 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 129 color.
        /// </summary>
        /// <value>
        /// PANTONE 129 color.
        /// </value>
        public static PDFPantoneColor PANTONE129
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Continues the rise from PANTONE128: full tint gives 0, about 0.16, about 0.77
                // and 0.
                function.C1 = new double[] { 0, (double)0.15999999642372131, (double)0.7699999809265137, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 129 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 130 color.
        /// </summary>
        /// <value>
        /// PANTONE 130 color.
        /// </value>
        public static PDFPantoneColor PANTONE130
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The third entry reaches 1 while the fourth stays 0, giving 0, about 0.30, 1, 0
                // at full tint. This is one of only two arrays here with a third entry of 1 and a
                // zero fourth; the other is PANTONE144.
                function.C1 = new double[] { 0, (double)0.30000001192092896, 1, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 130 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 131 color.
        /// </summary>
        /// <value>
        /// PANTONE 131 color.
        /// </value>
        public static PDFPantoneColor PANTONE131
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.32, 1 and about 0.09: the same third entry as
                // PANTONE130, now with a small nonzero fourth.
                function.C1 = new double[] { 0, (double)0.31999999284744263, 1, (double)0.09000000357627869 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 131 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 132 color.
        /// </summary>
        /// <value>
        /// PANTONE 132 color.
        /// </value>
        public static PDFPantoneColor PANTONE132
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.28, 1 and about 0.30. The second entry is lower than
                // PANTONE131's about 0.32, while the fourth is higher than its about 0.09.
                function.C1 = new double[] { 0, (double)0.28000000119209290, 1, (double)0.30000001192092896 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 132 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 133 color.
        /// </summary>
        /// <value>
        /// PANTONE 133 color.
        /// </value>
        public static PDFPantoneColor PANTONE133
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.20, 1 and about 0.56, the largest fourth entry in the
                // run from PANTONE130 to PANTONE133.
                function.C1 = new double[] { 0, (double)0.20000000298023224, 1, (double)0.56000000238418579 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 133 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 134 color.
        /// </summary>
        /// <value>
        /// PANTONE 134 color.
        /// </value>
        public static PDFPantoneColor PANTONE134
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Back to a zero fourth entry and a third below 1: full tint gives 0, about 0.11,
                // about 0.45 and 0.
                function.C1 = new double[] { 0, (double)0.10999999940395355, (double)0.44999998807907104, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 134 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 135 color.
        /// </summary>
        /// <value>
        /// PANTONE 135 color.
        /// </value>
        public static PDFPantoneColor PANTONE135
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.19, about 0.60 and 0.
                function.C1 = new double[] { 0, (double)0.18999999761581421, (double)0.6000000238418579, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 135 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 136 color.
        /// </summary>
        /// <value>
        /// PANTONE 136 color.
        /// </value>
        public static PDFPantoneColor PANTONE136
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.27, about 0.76 and 0. The second entry matches
                // PANTONE1255 and PANTONE1265, but here the third is below 1, so per the file-wide
                // pattern the fourth is 0.
                function.C1 = new double[] { 0, (double)0.27000001072883606, (double)0.7599999904632568, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 136 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 137 color.
        /// </summary>
        /// <value>
        /// PANTONE 137 color.
        /// </value>
        public static PDFPantoneColor PANTONE137
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.35, about 0.90 and 0; both middle values exceed
                // PANTONE136's.
                function.C1 = new double[] { 0, (double)0.34999999403953552, (double)0.8999999761581421, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 137 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 138 color.
        /// </summary>
        /// <value>
        /// PANTONE 138 color.
        /// </value>
        public static PDFPantoneColor PANTONE138
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.42, 1 and about 0.01. Even this small nonzero fourth
                // entry comes with a third of exactly 1.
                function.C1 = new double[] { 0, (double)0.41999998688697815, 1, (double)0.009999999776482582 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 138 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 139 color.
        /// </summary>
        /// <value>
        /// PANTONE 139 color.
        /// </value>
        public static PDFPantoneColor PANTONE139
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.37, 1 and about 0.23.
                function.C1 = new double[] { 0, (double)0.37000000476837158, 1, (double)0.23000000417232513 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 139 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 140 color.
        /// </summary>
        /// <value>
        /// PANTONE 140 color.
        /// </value>
        public static PDFPantoneColor PANTONE140
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.27, 1 and about 0.54. This is nearly PANTONE1265's
                // array (fourth about 0.51), so the two differ mainly in the last output.
                function.C1 = new double[] { 0, (double)0.27000001072883606, 1, (double)0.54000002145767212 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 140 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1345 color.
        /// </summary>
        /// <value>
        /// PANTONE 1345 color.
        /// </value>
        public static PDFPantoneColor PANTONE1345
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.14, about 0.47 and 0; this group of 13xx and 14xx
                // entries sits between PANTONE140 and PANTONE141.
                function.C1 = new double[] { 0, (double)0.14000000059604645, (double)0.4699999988079071, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1345 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1355 color.
        /// </summary>
        /// <value>
        /// PANTONE 1355 color.
        /// </value>
        public static PDFPantoneColor PANTONE1355
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.20, about 0.56 and 0; the second entry matches
                // PANTONE133's and the third matches PANTONE133's fourth.
                function.C1 = new double[] { 0, (double)0.20000000298023224, (double)0.5600000023841858, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1355 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1365 color.
        /// </summary>
        /// <value>
        /// PANTONE 1365 color.
        /// </value>
        public static PDFPantoneColor PANTONE1365
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.29, about 0.72 and 0; the second entry equals
                // PANTONE1235's.
                function.C1 = new double[] { 0, (double)0.28999999165534973, (double)0.7200000286102295, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1365 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1375 color.
        /// </summary>
        /// <value>
        /// PANTONE 1375 color.
        /// </value>
        public static PDFPantoneColor PANTONE1375
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.40, about 0.90 and 0; the third entry matches
                // PANTONE137's.
                function.C1 = new double[] { 0, (double)0.40000000596046448, (double)0.8999999761581421, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1375 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1385 color.
        /// </summary>
        /// <value>
        /// PANTONE 1385 color.
        /// </value>
        public static PDFPantoneColor PANTONE1385
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.44, 1 and about 0.07; the fourth entry matches
                // PANTONE159's.
                function.C1 = new double[] { 0, (double)0.43999999761581421, 1, (double)0.07000000029802322 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1385 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1395 color.
        /// </summary>
        /// <value>
        /// PANTONE 1395 color.
        /// </value>
        public static PDFPantoneColor PANTONE1395
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.41, 1 and about 0.37.
                function.C1 = new double[] { 0, (double)0.40999999642372131, 1, (double)0.37000000476837158 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1395 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1405 color.
        /// </summary>
        /// <value>
        /// PANTONE 1405 color.
        /// </value>
        public static PDFPantoneColor PANTONE1405
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.36, 1 and about 0.63; among the 13xx–14xx group this
                // has the largest fourth entry.
                function.C1 = new double[] { 0, (double)0.36000001430511475, 1, (double)0.62999999523162842 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1405 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 141 color.
        /// </summary>
        /// <value>
        /// PANTONE 141 color.
        /// </value>
        public static PDFPantoneColor PANTONE141
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.19, about 0.51 and 0; the second entry matches
                // PANTONE135's.
                function.C1 = new double[] { 0, (double)0.18999999761581421, (double)0.5099999904632568, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 141 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 142 color.
        /// </summary>
        /// <value>
        /// PANTONE 142 color.
        /// </value>
        public static PDFPantoneColor PANTONE142
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.28, about 0.76 and 0; the third entry equals
                // PANTONE136's, and the second is slightly higher than its about 0.27.
                function.C1 = new double[] { 0, (double)0.28000000119209290, (double)0.7599999904632568, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 142 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 143 color.
        /// </summary>
        /// <value>
        /// PANTONE 143 color.
        /// </value>
        public static PDFPantoneColor PANTONE143
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.35, about 0.85 and 0.
                function.C1 = new double[] { 0, (double)0.34999999403953552, (double)0.8500000238418579, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 143 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 144 color.
        /// </summary>
        /// <value>
        /// PANTONE 144 color.
        /// </value>
        public static PDFPantoneColor PANTONE144
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.48, 1 and 0; with PANTONE130, this is the only other
                // array with a third entry of 1 and no fourth.
                function.C1 = new double[] { 0, (double)0.47999998927116394, 1, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 144 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 145 color.
        /// </summary>
        /// <value>
        /// PANTONE 145 color.
        /// </value>
        public static PDFPantoneColor PANTONE145
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.47, 1 and about 0.08.
                function.C1 = new double[] { 0, (double)0.4699999988079071, 1, (double)0.07999999821186066 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 145 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 146 color.
        /// </summary>
        /// <value>
        /// PANTONE 146 color.
        /// </value>
        public static PDFPantoneColor PANTONE146
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.43, 1 and about 0.33.
                function.C1 = new double[] { 0, (double)0.43000000715255737, 1, (double)0.33000001311302185 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 146 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 147 color.
        /// </summary>
        /// <value>
        /// PANTONE 147 color.
        /// </value>
        public static PDFPantoneColor PANTONE147
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.28, 1 and about 0.56; the fourth entry equals
                // PANTONE133's.
                function.C1 = new double[] { 0, (double)0.28000000119209290, 1, (double)0.56000000238418579 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 147 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 148 color.
        /// </summary>
        /// <value>
        /// PANTONE 148 color.
        /// </value>
        public static PDFPantoneColor PANTONE148
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.16, about 0.37 and 0.
                function.C1 = new double[] { 0, (double)0.15999999642372131, (double)0.3700000047683716, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 148 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 149 color.
        /// </summary>
        /// <value>
        /// PANTONE 149 color.
        /// </value>
        public static PDFPantoneColor PANTONE149
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.23, about 0.47 and 0; the third entry matches
                // PANTONE1345's.
                function.C1 = new double[] { 0, (double)0.23000000417232513, (double)0.4699999988079071, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 149 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 150 color.
        /// </summary>
        /// <value>
        /// PANTONE 150 color.
        /// </value>
        public static PDFPantoneColor PANTONE150
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.35, about 0.70 and 0.
                function.C1 = new double[] { 0, (double)0.34999999403953552, (double)0.699999988079071, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 150 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 151 color.
        /// </summary>
        /// <value>
        /// PANTONE 151 color.
        /// </value>
        public static PDFPantoneColor PANTONE151
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.48, about 0.95 and 0; among arrays with a zero fourth
                // entry, only PANTONE158 has a larger third.
                function.C1 = new double[] { 0, (double)0.47999998927116394, (double)0.949999988079071, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 151 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 152 color.
        /// </summary>
        /// <value>
        /// PANTONE 152 color.
        /// </value>
        public static PDFPantoneColor PANTONE152
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.51, 1 and about 0.01; the fourth entry equals
                // PANTONE138's.
                function.C1 = new double[] { 0, (double)0.50999999046325684, 1, (double)0.009999999776482582 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 152 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 153 color.
        /// </summary>
        /// <value>
        /// PANTONE 153 color.
        /// </value>
        public static PDFPantoneColor PANTONE153
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.46, 1 and about 0.18.
                function.C1 = new double[] { 0, (double)0.46000000834465027, 1, (double)0.18000000715255737 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 153 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 154 color.
        /// </summary>
        /// <value>
        /// PANTONE 154 color.
        /// </value>
        public static PDFPantoneColor PANTONE154
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Differs from PANTONE153 only in the fourth entry: full tint gives 0, about 0.46,
                // 1 and about 0.34.
                function.C1 = new double[] { 0, (double)0.46000000834465027, 1, (double)0.34000000357627869 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 154 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1485 color.
        /// </summary>
        /// <value>
        /// PANTONE 1485 color.
        /// </value>
        public static PDFPantoneColor PANTONE1485
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Another group out of numeric order starts here, between PANTONE154 and
                // PANTONE155. Full tint gives 0, about 0.27, about 0.54 and 0.
                function.C1 = new double[] { 0, (double)0.27000001072883606, (double)0.5400000214576721, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1485 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1495 color.
        /// </summary>
        /// <value>
        /// PANTONE 1495 color.
        /// </value>
        public static PDFPantoneColor PANTONE1495
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.33, about 0.67 and 0.
                function.C1 = new double[] { 0, (double)0.33000001311302185, (double)0.6700000166893005, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1495 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1505 color.
        /// </summary>
        /// <value>
        /// PANTONE 1505 color.
        /// </value>
        public static PDFPantoneColor PANTONE1505
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.42, about 0.77 and 0; the third entry matches
                // PANTONE129's.
                function.C1 = new double[] { 0, (double)0.41999998688697815, (double)0.7699999809265137, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1505 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1525 color.
        /// </summary>
        /// <value>
        /// PANTONE 1525 color.
        /// </value>
        public static PDFPantoneColor PANTONE1525
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.58, 1 and about 0.10.
                function.C1 = new double[] { 0, (double)0.57999998331069946, 1, (double)0.10000000149011612 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1525 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1535 color.
        /// </summary>
        /// <value>
        /// PANTONE 1535 color.
        /// </value>
        public static PDFPantoneColor PANTONE1535
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.53, 1 and about 0.38.
                function.C1 = new double[] { 0, (double)0.52999997138977051, 1, (double)0.37999999523162842 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1535 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1545 color.
        /// </summary>
        /// <value>
        /// PANTONE 1545 color.
        /// </value>
        public static PDFPantoneColor PANTONE1545
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Shares the second and third entries with PANTONE1535 and raises the fourth to
                // about 0.72, the largest fourth entry in this file; full tint gives 0, 0.53, 1,
                // 0.72.
                function.C1 = new double[] { 0, (double)0.52999997138977051, 1, (double)0.72000002861022949 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1545 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 155 color.
        /// </summary>
        /// <value>
        /// PANTONE 155 color.
        /// </value>
        public static PDFPantoneColor PANTONE155
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.12, about 0.28 and 0, the lowest third entry in this
                // file.
                function.C1 = new double[] { 0, (double)0.11999999731779099, (double)0.2800000011920929, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 155 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 156 color.
        /// </summary>
        /// <value>
        /// PANTONE 156 color.
        /// </value>
        public static PDFPantoneColor PANTONE156
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.22, about 0.42 and 0.
                function.C1 = new double[] { 0, (double)0.21999999880790710, (double)0.41999998688697815, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 156 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 157 color.
        /// </summary>
        /// <value>
        /// PANTONE 157 color.
        /// </value>
        public static PDFPantoneColor PANTONE157
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.43, about 0.70 and 0; the third entry matches
                // PANTONE150's.
                function.C1 = new double[] { 0, (double)0.43000000715255737, (double)0.699999988079071, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 157 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 158 color.
        /// </summary>
        /// <value>
        /// PANTONE 158 color.
        /// </value>
        public static PDFPantoneColor PANTONE158
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.61, about 0.97 and 0, the largest third entry among
                // arrays whose fourth is 0.
                function.C1 = new double[] { 0, (double)0.61000001430511475, (double)0.9700000286102295, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 158 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 159 color.
        /// </summary>
        /// <value>
        /// PANTONE 159 color.
        /// </value>
        public static PDFPantoneColor PANTONE159
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.66, 1 and about 0.07; this second entry is the
                // largest in the file.
                function.C1 = new double[] { 0, (double)0.66000002622604370, 1, (double)0.07000000029802322 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 159 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 160 color.
        /// </summary>
        /// <value>
        /// PANTONE 160 color.
        /// </value>
        public static PDFPantoneColor PANTONE160
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.62, 1 and about 0.32.
                function.C1 = new double[] { 0, (double)0.62000000476837158, 1, (double)0.31999999284744263 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 160 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 161 color.
        /// </summary>
        /// <value>
        /// PANTONE 161 color.
        /// </value>
        public static PDFPantoneColor PANTONE161
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.52, 1 and about 0.64.
                function.C1 = new double[] { 0, (double)0.51999998092651367, 1, (double)0.63999998569488525 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 161 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1555 color.
        /// </summary>
        /// <value>
        /// PANTONE 1555 color.
        /// </value>
        public static PDFPantoneColor PANTONE1555
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The last group, placed after PANTONE161, begins here. Full tint gives 0, about
                // 0.22, about 0.34 and 0.
                function.C1 = new double[] { 0, (double)0.21999999880790710, (double)0.34000000357627869, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1555 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1565 color.
        /// </summary>
        /// <value>
        /// PANTONE 1565 color.
        /// </value>
        public static PDFPantoneColor PANTONE1565
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.34, about 0.49 and 0.
                function.C1 = new double[] { 0, (double)0.34000000357627869, (double)0.49000000953674316, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1565 C";
                colorSpace.TintTransform = function;
                return new PDFPantoneColor(colorSpace);
            }
        }

        /// <summary>
        /// Gets PANTONE 1575 color.
        /// </summary>
        /// <value>
        /// PANTONE 1575 color.
        /// </value>
        public static PDFPantoneColor PANTONE1575
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Full tint gives 0, about 0.45, about 0.72 and 0; the third entry equals
                // PANTONE1365's.
                function.C1 = new double[] { 0, (double)0.44999998807907104, (double)0.7200000286102295, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 1575 C";
                colorSpace.TintTransform = function;
                // Like every getter above, this returns a new color on each read, so callers that
                // need one shared instance must keep the returned object themselves.
                return new PDFPantoneColor(colorSpace);
            }
        }
    }
}
