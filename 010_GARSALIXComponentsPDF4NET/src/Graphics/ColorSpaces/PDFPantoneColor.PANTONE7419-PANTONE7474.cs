/*
 * Provides a run of named spot colors, each a static read-only property that builds a new
 * PDFPantoneColor on every read. Every getter takes the same path: it creates a PDFType2Function
 * whose C1 array holds four output values, creates a PDFSeparationColorSpace, sets the colorant
 * name and then the function as its tint transform, and wraps the space in a PDFPantoneColor.
 * Properties share no state with each other or between reads, so a caller may change a returned
 * color without affecting later reads. There is no required call order; each getter depends only
 * on the constructors and setters it uses.
 */
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// Each read allocates a new function, space and color, so two reads of this property are
        /// distinct objects and object.ReferenceEquals on them gives false. Code that uses the same
        /// color many times can read it once into a local.
        /// </summary>
        public static PDFPantoneColor PANTONE7419
        {
            get
            {
                // Every getter passes true to this constructor. A color added to the set should
                // pass the same value so that it matches the rest.
                PDFType2Function type2Function = new PDFType2Function(true);
                // In a PDF Type 2 function, C1 is the output at input 1.0, so these four numbers
                // are what a full-strength tint of this ink maps to. The long decimals are the
                // exact doubles of the single-precision values nearest 0.6, 0.45 and 0.18. Typing
                // 0.6 instead stores a slightly different double, which can change the number that
                // gets written.
                type2Function.C1 = new[] { 0.0, 0.6000000238418579, 0.44999998807907104, 0.18000000715255737 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                // A Separation space identifies its ink by this name, so the text must match the
                // ink name exactly, including the trailing " C". The digits repeat the property
                // name: 7419 here.
                separation.Colorant = "PANTONE 7419 C";
                // When an output device has no plate for the named ink, a PDF consumer runs the
                // tint through this transform instead, so the function sets the appearance on
                // screen and on fallback output.
                separation.TintTransform = type2Function;
                // Colorant and TintTransform are both set before the space reaches this
                // constructor, and every getter in the set keeps that pattern.
                return new PDFPantoneColor(separation);
            }
        }

        /// <summary>
        /// Built the same way as PANTONE7419. Only the C1 numbers and the colorant text differ, and
        /// the colorant digits must match the property name.
        /// </summary>
        public static PDFPantoneColor PANTONE7420
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Full tint maps to 0, then 0.8, 0.42 and 0.2, each rounded to single precision
                // before being widened to double.
                type2Function.C1 = new[] { 0.0, 0.800000011920929, 0.41999998688697815, 0.20000000298023224 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7420 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7421
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // The values 0.0 and 1.0 are exact in both single and double precision, so they
                // need no long decimal form. Only 0.3 and 0.61 show the widened digits.
                type2Function.C1 = new[] { 0.0, 1.0, 0.30000001192092896, 0.6100000143051147 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7421 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7422
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // The components are small, about 0.09 and 0.05, with zero in the first and last
                // positions. The four positions are fixed, so moving a value to another index
                // changes the color.
                type2Function.C1 = new[] { 0.0, 0.09000000357627869, 0.05000000074505806, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7422 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7423
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 0.55, 0.23 and 0 at full tint. Every getter in the set supplies
                // exactly four entries, and a new color should keep that length.
                type2Function.C1 = new[] { 0.0, 0.550000011920929, 0.23000000417232513, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7423 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7424
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // 0.75 is exactly representable in binary, so it appears as written, while 0.3
                // appears as its widened single-precision form 0.30000001192092896.
                type2Function.C1 = new[] { 0.0, 0.75, 0.30000001192092896, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7424 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7425
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 0.9, 0.3 and 0.07. The array is created per read, so changing it
                // after return touches only that one color instance.
                type2Function.C1 = new[] { 0.0, 0.8999999761581421, 0.30000001192092896, 0.07000000029802322 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7425 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        /// <summary>
        /// Uses the same last three C1 positions' pattern as PANTONE7419 but not the same numbers
        /// everywhere. Compare the arrays entry by entry before copying one getter to make another.
        /// </summary>
        public static PDFPantoneColor PANTONE7426
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Matches PANTONE7419 in positions 0, 2 and 3 (0, 0.45, 0.18). Only position 1
                // differs: 1.0 here against 0.6 there.
                type2Function.C1 = new[] { 0.0, 1.0, 0.44999998807907104, 0.18000000715255737 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7426 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7427
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 1.0, 0.65 and 0.28. Here 0.65 is stored as 0.6499999761581421,
                // slightly below 0.65, because of single-precision rounding.
                type2Function.C1 = new[] { 0.0, 1.0, 0.6499999761581421, 0.2800000011920929 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7427 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7428
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 0.8, 0.45 and 0.55. The fourth position is the largest in this part
                // of the set, and every entry lies between 0 and 1.
                type2Function.C1 = new[] { 0.0, 0.800000011920929, 0.44999998807907104, 0.550000011920929 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7428 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7429
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 0.18, 0.03 and 0. The value 0.029999999329447746 is the
                // single-precision 0.03, which falls just under 0.03.
                type2Function.C1 = new[] { 0.0, 0.18000000715255737, 0.029999999329447746, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7429 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7430
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // This is the first getter here with a nonzero first position: 0.02, then 0.31, 0,
                // 0.
                type2Function.C1 = new[] { 0.019999999552965164, 0.3100000023841858, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7430 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7431
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 0.38, 0.02 and 0.05. Each value keeps its widened single-precision
                // digits, so the written number is not the short decimal.
                type2Function.C1 = new[] { 0.0, 0.3799999952316284, 0.019999999552965164, 0.05000000074505806 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7431 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7432
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 0.55, 0.03 and 0.1. Here 0.10000000149011612 is single-precision
                // 0.1, which lies just above 0.1.
                type2Function.C1 = new[] { 0.0, 0.550000011920929, 0.029999999329447746, 0.10000000149011612 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7432 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7433
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // This getter writes new double[] where the others write new[]. Both produce
                // double[] because every literal has a decimal point. An implicitly typed array of
                // all-integer literals such as {1, 0, 0, 0} would infer int[] instead.
                type2Function.C1 = new double[] { 0.0, 0.75, 0.15000000596046448, 0.15000000596046448 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7433 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7434
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 0.8, 0.15 and 0.2. The values rise in position 1 across PANTONE7433
                // to PANTONE7435: 0.75, 0.8, 1.0.
                type2Function.C1 = new[] { 0.0, 0.800000011920929, 0.15000000596046448, 0.20000000298023224 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7434 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7435
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0, 1.0, 0.1 and 0.35, so position 1 is at its maximum and position 3
                // carries 0.35.
                type2Function.C1 = new[] { 0.0, 1.0, 0.10000000149011612, 0.3499999940395355 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7435 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7436
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // From here the first position is nonzero and the third is zero: 0.03, 0.08, 0, 0.
                type2Function.C1 = new[] { 0.029999999329447746, 0.07999999821186066, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7436 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7437
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.06, 0.2, 0, 0. Position 0 grows across PANTONE7436 to PANTONE7441
                // (0.03, 0.06, 0.15, 0.2, 0.3, 0.36).
                type2Function.C1 = new[] { 0.05999999865889549, 0.20000000298023224, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7437 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7438
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.15, 0.35, 0, 0. Position 1 is the same as in PANTONE7439, and only
                // position 0 differs.
                type2Function.C1 = new[] { 0.15000000596046448, 0.3499999940395355, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7438 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7439
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Equal to PANTONE7438's array except position 0, which is 0.2 here against 0.15
                // there.
                type2Function.C1 = new[] { 0.20000000298023224, 0.3499999940395355, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7439 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7440
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.3, 0.4, 0, 0. Both values are the widened single-precision forms
                // 0.30000001192092896 and 0.4000000059604645.
                type2Function.C1 = new[] { 0.30000001192092896, 0.4000000059604645, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7440 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7441
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // 0.5 is exact in binary and appears as written, while 0.36 shows as
                // 0.36000001430511475.
                type2Function.C1 = new[] { 0.36000001430511475, 0.5, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7441 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7442
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.5, 0.7, 0, 0. Here 0.7 is stored as 0.699999988079071, just below
                // 0.7.
                type2Function.C1 = new[] { 0.5, 0.699999988079071, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7442 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7443
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // The lightest values in this stretch: about 0.06 and 0.05 in the first two
                // positions and zero elsewhere.
                type2Function.C1 = new[] { 0.05999999865889549, 0.05000000074505806, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7443 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7444
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.2, 0.17, 0, 0. With this pair, position 0 now exceeds position 1.
                type2Function.C1 = new[] { 0.20000000298023224, 0.17000000178813934, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7444 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7445
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.3, 0.2, 0 and 0.03. The small fourth entry is single-precision 0.03.
                type2Function.C1 = new[] { 0.30000001192092896, 0.20000000298023224, 0.0, 0.029999999329447746 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7445 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7446
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.43, 0.38, 0, 0. Any change to these digits changes the emitted
                // function and so the fallback color.
                type2Function.C1 = new[] { 0.4300000071525574, 0.3799999952316284, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7446 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7447
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.6, 0.58, 0 and 0.19. This is the first getter in this stretch with a
                // nonzero fourth entry above 0.1.
                type2Function.C1 = new[] { 0.6000000238418579, 0.5799999833106995, 0.0, 0.1899999976158142 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7447 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7448
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.32, 0.42, 0 and 0.55. Position 3 is the largest entry, and every
                // value stays between 0 and 1.
                type2Function.C1 = new[] { 0.3199999928474426, 0.41999998688697815, 0.0, 0.550000011920929 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7448 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7449
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // All four positions are nonzero: 0.72, 1.0, 0.77 and 0.4. No other array in this
                // group has every entry above zero.
                type2Function.C1 = new[] { 0.7200000286102295, 1.0, 0.7699999809265137, 0.4000000059604645 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7449 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7450
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.2, 0.1, 0, 0. Position 0 rises through PANTONE7450 to PANTONE7452:
                // 0.2, 0.4, 0.5.
                type2Function.C1 = new[] { 0.20000000298023224, 0.10000000149011612, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7450 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7451
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.4, 0.21, 0, 0. Here 0.21 is stored as 0.20999999344348907, just under
                // 0.21.
                type2Function.C1 = new[] { 0.4000000059604645, 0.20999999344348907, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7451 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7452
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // PANTONE7452, 7453 and 7454 share 0.5 in position 0 and differ in position 1
                // (0.32, 0.26, 0.24).
                type2Function.C1 = new[] { 0.5, 0.3199999928474426, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7452 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7453
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.5, 0.26, 0, 0. Only position 1 separates this array from its
                // neighbours.
                type2Function.C1 = new[] { 0.5, 0.25999999046325684, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7453 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7454
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Same position 0 as the two getters before it. It adds 0.1 in position 3 and has
                // 0.24 in position 1.
                type2Function.C1 = new[] { 0.5, 0.23999999463558197, 0.0, 0.10000000149011612 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7454 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7455
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.8, 0.53, 0, 0. Here 0.53 shows as 0.5299999713897705 because of
                // single-precision rounding.
                type2Function.C1 = new[] { 0.800000011920929, 0.5299999713897705, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7455 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7456
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.55, 0.35, 0 and 0.07. Both nonzero trailing and leading values use
                // widened single-precision digits.
                type2Function.C1 = new[] { 0.550000011920929, 0.3499999940395355, 0.0, 0.07000000029802322 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7456 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7457
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // From here position 1 is zero and position 2 carries the second value: 0.12, 0,
                // 0.02, 0.
                type2Function.C1 = new[] { 0.11999999731779099, 0.0, 0.019999999552965164, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7457 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7458
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.4, 0, 0.05 and 0.06. All four entries are needed even where they are
                // zero, so the array keeps its length.
                type2Function.C1 = new[] { 0.4000000059604645, 0.0, 0.05000000074505806, 0.05999999865889549 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7458 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7459
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.57, 0, 0.06 and 0.13. Here 0.13 is stored as 0.12999999523162842,
                // slightly under 0.13.
                type2Function.C1 = new[] { 0.5699999928474426, 0.0, 0.05999999865889549, 0.12999999523162842 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7459 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7460
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Position 0 is exactly 1.0, positions 1 and 2 are zero, and position 3 holds
                // 0.05.
                type2Function.C1 = new[] { 1.0, 0.0, 0.0, 0.05000000074505806 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7460 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7461
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.78, 0.28, 0, 0. Position 1 is nonzero again here, unlike the getters
                // just before it.
                type2Function.C1 = new[] { 0.7799999713897705, 0.2800000011920929, 0.0, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7461 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7462
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 1.0, 0.5, 0 and 0.1. The first three are exact binary values, and only
                // 0.1 carries widened digits.
                type2Function.C1 = new[] { 1.0, 0.5, 0.0, 0.10000000149011612 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7462 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7463
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 1.0, 0.43, 0 and 0.65, giving the heaviest fourth entry among the
                // arrays that start at 1.0.
                type2Function.C1 = new[] { 1.0, 0.4300000071525574, 0.0, 0.6499999761581421 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7463 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7464
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // 0.25 is exact in binary, so only 0.1 shows extra digits. The array reads 0.25,
                // 0, 0.1, 0.
                type2Function.C1 = new[] { 0.25, 0.0, 0.10000000149011612, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7464 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7465
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Every entry is exact in binary (0.5, 0, 0.25, 0), so none shows the long widened
                // form.
                type2Function.C1 = new[] { 0.5, 0.0, 0.25, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7465 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7466
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.7, 0, 0.23, 0. Position 0 rises across PANTONE7464 to PANTONE7467:
                // 0.25, 0.5, 0.7, 0.95.
                type2Function.C1 = new[] { 0.699999988079071, 0.0, 0.23000000417232513, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7466 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7467
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.95, 0, 0.25, 0. Here 0.95 is stored as 0.949999988079071, just below
                // 0.95.
                type2Function.C1 = new[] { 0.949999988079071, 0.0, 0.25, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7467 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7468
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 1.0, 0.1, 0 and 0.28. Position 3 rises across PANTONE7468 to
                // PANTONE7469: 0.28, then 0.4.
                type2Function.C1 = new[] { 1.0, 0.10000000149011612, 0.0, 0.2800000011920929 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7468 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7469
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 1.0, 0.2, 0 and 0.4. This differs from PANTONE7468 in positions 1 and
                // 3.
                type2Function.C1 = new[] { 1.0, 0.20000000298023224, 0.0, 0.4000000059604645 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7469 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7470
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.8, 0.15, 0 and 0.45. Here 0.45 is stored as 0.44999998807907104, just
                // under 0.45.
                type2Function.C1 = new[] { 0.800000011920929, 0.15000000596046448, 0.0, 0.44999998807907104 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7470 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7471
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.28, 0, 0.14 and 0. Position 2 is half of position 0 in these rounded
                // decimals.
                type2Function.C1 = new[] { 0.2800000011920929, 0.0, 0.14000000059604645, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7471 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7472
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.52, 0, 0.25, 0. Only 0.52 carries widened digits, since 0.25 is
                // exact.
                type2Function.C1 = new[] { 0.5199999809265137, 0.0, 0.25, 0.0 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7472 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        public static PDFPantoneColor PANTONE7473
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.7, 0, 0.38 and 0.08. Every getter in the set returns a new color, so
                // edits here affect only later reads of PANTONE7473.
                type2Function.C1 = new[] { 0.699999988079071, 0.0, 0.3799999952316284, 0.07999999821186066 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7473 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }

        /// <summary>
        /// The last color in this run, built on the same pattern as the others. Its colorant text
        /// must read "PANTONE 7474 C" to match the property.
        /// </summary>
        public static PDFPantoneColor PANTONE7474
        {
            get
            {
                PDFType2Function type2Function = new PDFType2Function(true);
                // Reads as 0.9, 0, 0.28 and 0.22. Each value is the single-precision number
                // nearest that decimal, widened to double.
                type2Function.C1 = new[] { 0.8999999761581421, 0.0, 0.2800000011920929, 0.2199999988079071 };
                PDFSeparationColorSpace separation = new PDFSeparationColorSpace();
                separation.Colorant = "PANTONE 7474 C";
                separation.TintTransform = type2Function;
                return new PDFPantoneColor(separation);
            }
        }
    }
}
