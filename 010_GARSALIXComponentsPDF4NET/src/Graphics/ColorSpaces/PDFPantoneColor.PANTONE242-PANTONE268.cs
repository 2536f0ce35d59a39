/*
 * Builds ready-made spot colors: each static property, on every read, creates a PDFType2Function,
 * fills its C1 array with four output values, sets it as the tint transform of a new
 * PDFSeparationColorSpace named by its Colorant string, and wraps that space in a new
 * PDFPantoneColor. Getters share no fields, and every read allocates fresh objects, so two reads
 * of one property never return the same instance. Under the PDF Type 2 form C0 + t^N × (C1 − C0),
 * a full tint t of 1 yields exactly the C1 array whatever C0 and N are, so each C1 array is the
 * color's full-strength output.
 */
using GARSALIX.Components.PDF4NET.Functions;


namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// Gets the PANTONE 242 C color.
        /// </summary>
        /// <value>The PANTONE 242 C.</value>
        public static PDFPantoneColor PANTONE242
        {
            // Every read runs this whole body again. Callers that need one instance reused across
            // drawing calls must keep the returned color themselves rather than reading the
            // property repeatedly.
            get
            {
                // The true argument is the same in every getter here. Its effect is decided inside
                // PDFType2Function, so a new color added to this list should pass it unchanged to
                // stay consistent with the others.
                PDFType2Function func = new PDFType2Function(true);
                // Four entries mean the tint transform returns four outputs. Under the PDF
                // function rules that count must equal the component count of the separation
                // space's alternate space. At tint 1 the outputs are exactly 0.10000000149011612,
                // 1, 0 and 0.49000000953674316.
                func.C1 = new double[] { 0.10000000149011612, 1, 0, 0.49000000953674316 };

                // Nothing in this getter sets an alternate space, so the one
                // PDFSeparationColorSpace supplies on its own is the one the four C1 outputs are
                // read against.
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                // The Colorant string is the ink name carried by the separation space. It differs
                // from the property name by the space after PANTONE and the trailing " C". The PDF
                // names All and None have special meaning for separation spaces, and no name here
                // uses them.
                cs.Colorant = "PANTONE 242 C";
                // The function is attached after C1 is filled. The func object is local to this
                // read, so no other getter or later read shares it.
                cs.TintTransform = func;

                // Because the color, its space and its function are all created in this call,
                // changes a caller makes to the returned object never reach a later read of
                // PANTONE242.
                return new PDFPantoneColor(cs);
            }
        }
		
        /// <summary>
        /// Gets the PANTONE 2365 C color.
        /// </summary>
        /// <value>The PANTONE 2365 C.</value>
        public static PDFPantoneColor PANTONE2365
        {
            // Same four-step construction as PANTONE242. Only the C1 values and the Colorant
            // string change from getter to getter, and that holds for every property in this file.
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // 0.019999999552965164 is the exact double value of the single-precision literal
                // 0.02f. Writing 0.02 instead would change this output by about 4.5e-10. Both
                // trailing entries are 0, so at tint 1 only the first two outputs are non-zero.
                func.C1 = new double[] { 0.019999999552965164, 0.27000001072883606, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                // The name keeps the four-digit code between "PANTONE " and " C", the pattern
                // every Colorant here follows.
                cs.Colorant = "PANTONE 2365 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2375 C color.
        /// </summary>
        /// <value>The PANTONE 2375 C.</value>
        public static PDFPantoneColor PANTONE2375
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // Compared with PANTONE 2365, the first output rises from about 0.02 to 0.1 and
                // the second from about 0.27 to 0.57, while the last two stay 0.
                func.C1 = new double[] { 0.10000000149011612, 0.5699999928474426, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2375 C";
                cs.TintTransform = func;

                // Returns a new wrapper around the space built two lines above. Nothing is cached
                // between reads.
                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2385 C color.
        /// </summary>
        /// <value>The PANTONE 2385 C.</value>
        public static PDFPantoneColor PANTONE2385
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1 the outputs are about 0.19, 0.79, 0 and 0. Across 2365 to 2405 the
                // fourth output stays 0 while the first two grow.
                func.C1 = new double[] { 0.1899999976158142, 0.7900000214576721, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2385 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2395 C color.
        /// </summary>
        /// <value>The PANTONE 2395 C.</value>
        public static PDFPantoneColor PANTONE2395
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1 the outputs are about 0.27, 0.95, 0 and 0. The second entry reaches a
                // full 1 in the next color, PANTONE 2405.
                func.C1 = new double[] { 0.27000001072883606, 0.949999988079071, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2395 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2405 C color.
        /// </summary>
        /// <value>The PANTONE 2405 C.</value>
        public static PDFPantoneColor PANTONE2405
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // The second entry of 1 is the largest value any C1 array in this file holds. The
                // first entry, 0.34 after rounding, is the only thing separating this array from
                // PANTONE 247 and 254.
                func.C1 = new double[] { 0.3400000035762787, 1, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2405 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2415 C color.
        /// </summary>
        /// <value>The PANTONE 2415 C.</value>
        public static PDFPantoneColor PANTONE2415
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // Keeps the 1 and 0 of PANTONE 2405 in the middle. The first entry moves from
                // about 0.34 to 0.33, and the fourth rises from 0 to about 0.08.
                func.C1 = new double[] { 0.33000001311302185, 1, 0, 0.07999999821186066 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2415 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2425 C color.
        /// </summary>
        /// <value>The PANTONE 2425 C.</value>
        public static PDFPantoneColor PANTONE2425
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // The fourth output grows to 0.25999999046325684, the same value PANTONE 260 uses.
                // At tint 1 the rounded outputs are 0.37, 1, 0 and 0.26.
                func.C1 = new double[] { 0.3700000047683716, 1, 0, 0.25999999046325684 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                // Each Colorant in this file is distinct. Two of these colors used together
                // therefore name two different separations, never one shared ink.
                cs.Colorant = "PANTONE 2425 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 243 C color.
        /// </summary>
        /// <value>The PANTONE 243 C.</value>
        public static PDFPantoneColor PANTONE243
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // The output at tint 1 is exactly this array whatever C0 and N are. If those
                // values were zeros and 1, which this getter does not set, tint 0.5 would give
                // 0.025, 0.145, 0 and 0.
                func.C1 = new double[] { 0.05000000074505806, 0.28999999165534973, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 243 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 244 C color.
        /// </summary>
        /// <value>The PANTONE 244 C.</value>
        public static PDFPantoneColor PANTONE244
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // Rounded outputs at tint 1 are 0.09, 0.38, 0 and 0, a step up on both leading
                // entries from PANTONE 243.
                func.C1 = new double[] { 0.09000000357627869, 0.3799999952316284, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 244 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 245 C color.
        /// </summary>
        /// <value>The PANTONE 245 C.</value>
        public static PDFPantoneColor PANTONE245
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.14, 0.53, 0 and 0. The fourth entry stays 0 throughout 243 to
                // 247.
                func.C1 = new double[] { 0.14000000059604645, 0.5299999713897705, 0, 0 };


                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 245 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 246 C color.
        /// </summary>
        /// <value>The PANTONE 246 C.</value>
        public static PDFPantoneColor PANTONE246
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.29, 0.9, 0 and 0. The second output is still short of the
                // full 1 that PANTONE 247 reaches.
                func.C1 = new double[] { 0.28999999165534973, 0.8999999761581421, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 246 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 247 C color.
        /// </summary>
        /// <value>The PANTONE 247 C.</value>
        public static PDFPantoneColor PANTONE247
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // The same shape as PANTONE 2405 and 254: second output 1, fourth output 0. Only
                // the first value, about 0.36, tells them apart.
                func.C1 = new double[] { 0.36000001430511475, 1, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 247 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 248 C color.
        /// </summary>
        /// <value>The PANTONE 248 C.</value>
        public static PDFPantoneColor PANTONE248
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.4, 1, 0 and 0.02. The small fourth output is what separates
                // this array from a pure two-output one.
                func.C1 = new double[] { 0.4000000059604645, 1, 0, 0.019999999552965164 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 248 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 249 C color.
        /// </summary>
        /// <value>The PANTONE 249 C.</value>
        public static PDFPantoneColor PANTONE249
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // Shares 0.4000000059604645 and 1 with PANTONE 248. Only the fourth output
                // changes, from about 0.02 to 0.28.
                func.C1 = new double[] { 0.4000000059604645, 1, 0, 0.2800000011920929 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 249 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 250 C color.
        /// </summary>
        /// <value>The PANTONE 250 C.</value>
        public static PDFPantoneColor PANTONE250
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1 the outputs are about 0.05, 0.18, 0 and 0, among the smallest leading
                // pairs in this file, alongside PANTONE 263.
                func.C1 = new double[] { 0.05000000074505806, 0.18000000715255737, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 250 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 251 C color.
        /// </summary>
        /// <value>The PANTONE 251 C.</value>
        public static PDFPantoneColor PANTONE251
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.13, 0.39, 0 and 0. Both leading values roughly double those
                // of PANTONE 250 and 251's predecessor.
                func.C1 = new double[] { 0.12999999523162842, 0.38999998569488525, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 251 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 252 C color.
        /// </summary>
        /// <value>The PANTONE 252 C.</value>
        public static PDFPantoneColor PANTONE252
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.24, 0.56, 0 and 0. The series 250 to 254 keeps the fourth
                // output at 0.
                func.C1 = new double[] { 0.23999999463558197, 0.5600000023841858, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 252 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 253 C color.
        /// </summary>
        /// <value>The PANTONE 253 C.</value>
        public static PDFPantoneColor PANTONE253
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // Rounded outputs at tint 1 are 0.43, 0.95, 0 and 0. The second entry matches
                // PANTONE 2395 exactly: 0.949999988079071.
                func.C1 = new double[] { 0.4300000071525574, 0.949999988079071, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 253 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 254 C color.
        /// </summary>
        /// <value>The PANTONE 254 C.</value>
        public static PDFPantoneColor PANTONE254
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // 0.5, 1 and 0 are exact binary fractions, so this array carries none of the long
                // decimal tails seen elsewhere. At tint 1 the output is precisely 0.5, 1, 0 and 0.
                func.C1 = new double[] { 0.5, 1, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 254 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 255 C color.
        /// </summary>
        /// <value>The PANTONE 255 C.</value>
        public static PDFPantoneColor PANTONE255
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // 0.25 is also exact. At tint 1 the outputs are 0.5099999904632568, 1, 0 and 0.25,
                // which adds a fourth output to nearly the PANTONE 254 pattern.
                func.C1 = new double[] { 0.5099999904632568, 1, 0, 0.25 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 255 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 256 C color.
        /// </summary>
        /// <value>The PANTONE 256 C.</value>
        public static PDFPantoneColor PANTONE256
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.07, 0.2, 0 and 0. The run from 256 to 258 keeps the fourth
                // entry at 0.
                func.C1 = new double[] { 0.07000000029802322, 0.20000000298023224, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 256 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 257 C color.
        /// </summary>
        /// <value>The PANTONE 257 C.</value>
        public static PDFPantoneColor PANTONE257
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.14, 0.34, 0 and 0. The first value, 0.14000000059604645, also
                // appears in PANTONE 245 and 263.
                func.C1 = new double[] { 0.14000000059604645, 0.3400000035762787, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 257 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 258 C color.
        /// </summary>
        /// <value>The PANTONE 258 C.</value>
        public static PDFPantoneColor PANTONE258
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.43, 0.76, 0 and 0. The first value equals PANTONE 253's
                // 0.4300000071525574.
                func.C1 = new double[] { 0.4300000071525574, 0.7599999904632568, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 258 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 259 C color.
        /// </summary>
        /// <value>The PANTONE 259 C.</value>
        public static PDFPantoneColor PANTONE259
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.55, 1, 0 and 0.15. The 0.15000000596046448 fourth value
                // recurs in PANTONE 2613 and 2617.
                func.C1 = new double[] { 0.550000011920929, 1, 0, 0.15000000596046448 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 259 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 260 C color.
        /// </summary>
        /// <value>The PANTONE 260 C.</value>
        public static PDFPantoneColor PANTONE260
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.52, 1, 0 and 0.26. Compared with PANTONE 259, the first
                // output falls slightly while the fourth rises.
                func.C1 = new double[] { 0.5199999809265137, 1, 0, 0.25999999046325684 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 260 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 261 C color.
        /// </summary>
        /// <value>The PANTONE 261 C.</value>
        public static PDFPantoneColor PANTONE261
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.48, 1, 0 and 0.4. The fourth output keeps climbing across
                // 259, 260, 261 and 262.
                func.C1 = new double[] { 0.47999998927116394, 1, 0, 0.4000000059604645 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 261 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 262 C color.
        /// </summary>
        /// <value>The PANTONE 262 C.</value>
        public static PDFPantoneColor PANTONE262
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // Its fourth output of about 0.55 is the largest fourth value of any color in this
                // file.
                func.C1 = new double[] { 0.44999998807907104, 1, 0, 0.550000011920929 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 262 C";
                cs.TintTransform = func;

                // Last of the three-digit 259 to 262 run. The getters that follow are arranged by
                // four-digit code, not by numeric order.
                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2562 C color.
        /// </summary>
        /// <value>The PANTONE 2562 C.</value>
        public static PDFPantoneColor PANTONE2562
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.19, 0.35, 0 and 0. The first value equals PANTONE 2385's
                // 0.1899999976158142.
                func.C1 = new double[] { 0.1899999976158142, 0.3499999940395355, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2562 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2572 C color.
        /// </summary>
        /// <value>The PANTONE 2572 C.</value>
        public static PDFPantoneColor PANTONE2572
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.3, 0.47, 0 and 0. The first value, 0.30000001192092896, is
                // repeated by PANTONE 2573.
                func.C1 = new double[] { 0.30000001192092896, 0.4699999988079071, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2572 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2582 C color.
        /// </summary>
        /// <value>The PANTONE 2582 C.</value>
        public static PDFPantoneColor PANTONE2582
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.46, 0.72, 0 and 0. The first value is the same as PANTONE
                // 2583's, so only the second entry separates them.
                func.C1 = new double[] { 0.46000000834465027, 0.7200000286102295, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2582 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2592 C color.
        /// </summary>
        /// <value>The PANTONE 2592 C.</value>
        public static PDFPantoneColor PANTONE2592
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.6, 0.9, 0 and 0. The second value matches PANTONE 246's
                // 0.8999999761581421.
                func.C1 = new double[] { 0.6000000238418579, 0.8999999761581421, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2592 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2602 C color.
        /// </summary>
        /// <value>The PANTONE 2602 C.</value>
        public static PDFPantoneColor PANTONE2602
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.63, 1, 0 and 0.03. The fourth value, 0.029999999329447746, is
                // small but non-zero.
                func.C1 = new double[] { 0.6299999952316284, 1, 0, 0.029999999329447746 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2602 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2612 C color.
        /// </summary>
        /// <value>The PANTONE 2612 C.</value>
        public static PDFPantoneColor PANTONE2612
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.64, 1, 0 and 0.14. The fourth output grows further across
                // 2602, 2612 and 2622.
                func.C1 = new double[] { 0.6399999856948853, 1, 0, 0.14000000059604645 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2612 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2622 C color.
        /// </summary>
        /// <value>The PANTONE 2622 C.</value>
        public static PDFPantoneColor PANTONE2622
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.57, 0.98, 0 and 0.46. It is the only array here whose second
                // entry lies strictly between 0.95 and 1.
                func.C1 = new double[] { 0.5699999928474426, 0.9800000190734863, 0, 0.46000000834465027 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2622 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2563 C color.
        /// </summary>
        /// <value>The PANTONE 2563 C.</value>
        public static PDFPantoneColor PANTONE2563
        {
            // From here the getters follow the 2563 to 2623 row, built the same way with only the
            // numbers changed.
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.22, 0.33, 0 and 0. The second value, 0.33000001311302185,
                // also appears as PANTONE 2415's first entry.
                func.C1 = new double[] { 0.2199999988079071, 0.33000001311302185, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2563 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2573 C color.
        /// </summary>
        /// <value>The PANTONE 2573 C.</value>
        public static PDFPantoneColor PANTONE2573
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.3, 0.43, 0 and 0. The first entry is unchanged from PANTONE
                // 2572; the second is lower.
                func.C1 = new double[] { 0.30000001192092896, 0.4300000071525574, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2573 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2583 C color.
        /// </summary>
        /// <value>The PANTONE 2583 C.</value>
        public static PDFPantoneColor PANTONE2583
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.46, 0.63, 0 and 0. The second value equals the first value of
                // PANTONE 2602 and 2613.
                func.C1 = new double[] { 0.46000000834465027, 0.6299999952316284, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2583 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2593 C color.
        /// </summary>
        /// <value>The PANTONE 2593 C.</value>
        public static PDFPantoneColor PANTONE2593
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.61, 0.89, 0 and 0. The second value, 0.8899999856948853, is
                // PANTONE 267's first.
                func.C1 = new double[] { 0.6100000143051147, 0.8899999856948853, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2593 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2603 C color.
        /// </summary>
        /// <value>The PANTONE 2603 C.</value>
        public static PDFPantoneColor PANTONE2603
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.69, 1, 0 and 0.02. The fourth value is the same as PANTONE
                // 248's.
                func.C1 = new double[] { 0.6899999976158142, 1, 0, 0.019999999552965164 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2603 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2613 C color.
        /// </summary>
        /// <value>The PANTONE 2613 C.</value>
        public static PDFPantoneColor PANTONE2613
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.63, 1, 0 and 0.15. The first value matches PANTONE 2602, so
                // the fourth output is what differs.
                func.C1 = new double[] { 0.6299999952316284, 1, 0, 0.15000000596046448 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2613 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2623 C color.
        /// </summary>
        /// <value>The PANTONE 2623 C.</value>
        public static PDFPantoneColor PANTONE2623
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.59, 1, 0 and 0.32. The first value matches PANTONE 2587.
                func.C1 = new double[] { 0.5899999737739563, 1, 0, 0.3199999928474426 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2623 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2567 C color.
        /// </summary>
        /// <value>The PANTONE 2567 C.</value>
        public static PDFPantoneColor PANTONE2567
        {
            // The 2567 to 2627 row begins here, again with identical construction steps.
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.29, 0.36, 0 and 0. The two values are the same as PANTONE
                // 246's first entry and 247's first entry.
                func.C1 = new double[] { 0.28999999165534973, 0.36000001430511475, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2567 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2577 C color.
        /// </summary>
        /// <value>The PANTONE 2577 C.</value>
        public static PDFPantoneColor PANTONE2577
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.4, 0.45, 0 and 0. The first value is PANTONE 248's and 249's
                // first.
                func.C1 = new double[] { 0.4000000059604645, 0.44999998807907104, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2577 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2587 C color.
        /// </summary>
        /// <value>The PANTONE 2587 C.</value>
        public static PDFPantoneColor PANTONE2587
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.59, 0.66, 0 and 0. It is the last entry in this row with a
                // zero fourth output, apart from PANTONE 2597.
                func.C1 = new double[] { 0.5899999737739563, 0.6600000262260437, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2587 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2597 C color.
        /// </summary>
        /// <value>The PANTONE 2597 C.</value>
        public static PDFPantoneColor PANTONE2597
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.85, 1, 0 and 0. The first value is one of the largest leading
                // entries here, exceeded only by PANTONE 267.
                func.C1 = new double[] { 0.8500000238418579, 1, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2597 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2607 C color.
        /// </summary>
        /// <value>The PANTONE 2607 C.</value>
        public static PDFPantoneColor PANTONE2607
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.81, 1, 0 and 0.07. The fourth value equals PANTONE 256's
                // first.
                func.C1 = new double[] { 0.8100000023841858, 1, 0, 0.07000000029802322 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2607 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2617 C color.
        /// </summary>
        /// <value>The PANTONE 2617 C.</value>
        public static PDFPantoneColor PANTONE2617
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.79, 1, 0 and 0.15. The first value equals PANTONE 2385's
                // second and PANTONE 266's first.
                func.C1 = new double[] { 0.7900000214576721, 1, 0, 0.15000000596046448 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2617 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 2627 C color.
        /// </summary>
        /// <value>The PANTONE 2627 C.</value>
        public static PDFPantoneColor PANTONE2627
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.77, 1, 0 and 0.31. As in the two rows before, the fourth
                // output grows toward the end of the row.
                func.C1 = new double[] { 0.7699999809265137, 1, 0, 0.3100000023841858 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 2627 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 263 C color.
        /// </summary>
        /// <value>The PANTONE 263 C.</value>
        public static PDFPantoneColor PANTONE263
        {
            // The final run, 263 to 268, again uses three-digit codes in its Colorant strings.
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.1, 0.14, 0 and 0. The first value is PANTONE 242's and 2375's
                // first, 0.10000000149011612.
                func.C1 = new double[] { 0.10000000149011612, 0.14000000059604645, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 263 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 264 C color.
        /// </summary>
        /// <value>The PANTONE 264 C.</value>
        public static PDFPantoneColor PANTONE264
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.26, 0.28, 0 and 0. The two leading values sit closer together
                // here than anywhere else in this file.
                func.C1 = new double[] { 0.25999999046325684, 0.2800000011920929, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 264 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 265 C color.
        /// </summary>
        /// <value>The PANTONE 265 C.</value>
        public static PDFPantoneColor PANTONE265
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.54, 0.56, 0 and 0. The second value is the same as PANTONE
                // 252's.
                func.C1 = new double[] { 0.5400000214576721, 0.5600000023841858, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 265 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 266 C color.
        /// </summary>
        /// <value>The PANTONE 266 C.</value>
        public static PDFPantoneColor PANTONE266
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.79, 0.9, 0 and 0. The second entry repeats PANTONE 246's and
                // 2592's 0.8999999761581421.
                func.C1 = new double[] { 0.7900000214576721, 0.8999999761581421, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 266 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 267 C color.
        /// </summary>
        /// <value>The PANTONE 267 C.</value>
        public static PDFPantoneColor PANTONE267
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // Its first value of about 0.89 is the largest first entry in this file. At tint 1
                // the outputs are 0.8899999856948853, 1, 0 and 0.
                func.C1 = new double[] { 0.8899999856948853, 1, 0, 0 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 267 C";
                cs.TintTransform = func;

                return new PDFPantoneColor(cs);
            }
        }
        /// <summary>
        /// Gets the PANTONE 268 C color.
        /// </summary>
        /// <value>The PANTONE 268 C.</value>
        public static PDFPantoneColor PANTONE268
        {
            get
            {
                PDFType2Function func = new PDFType2Function(true);
                // At tint 1: about 0.82, 1, 0 and 0.12. It is the last color built here, following
                // the same steps as PANTONE242.
                func.C1 = new double[] { 0.8199999928474426, 1, 0, 0.11999999731779099 };

                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 268 C";
                cs.TintTransform = func;

                // As with every getter above, a new PDFPantoneColor is returned on each read, so
                // nothing from one call survives into the next.
                return new PDFPantoneColor(cs);
            }
        }

    }
}
