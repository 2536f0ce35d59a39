/*
 * Builds ready-made Pantone spot colors, one static read-only property per shade from 4735 C to
 * 5175 C, in this part of the partial PDFPantoneColor class. Each getter runs the same three
 * steps. It creates a PDFType2Function whose C1 array gives the four output components at full
 * tint. It puts that function, with the colorant text, into a new PDFSeparationColorSpace. It
 * wraps the space in a new PDFPantoneColor. Nothing is cached or shared between getters or between
 * reads, so a caller may change a returned color, its space or its C1 array without affecting any
 * later read. Only the C1 numbers and the colorant text differ from one property to the next.
 */
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    /// <summary>
    /// This class represents a Pantone color.
    /// </summary>
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// Gets the separation color whose colorant is "PANTONE 4735 C". The property name is that
        /// text with the space and the trailing " C" dropped. The name plays no part in building
        /// the color, so anyone adding a shade must keep the name and the Colorant string matching
        /// by hand.
        /// </summary>
        public static PDFPantoneColor PANTONE4735
        {
            // Every read runs this body again. Code that uses the color in a loop builds a new
            // function, color space and color on each pass unless it stores the result first.
            get
            {
                // In a PDF Type 2 function the output is C0 + t^N × (C1 − C0) for a tint t from 0
                // to 1. At t = 1 this reduces to C1 whatever C0 and N are, so C1 is exactly the
                // color of the solid ink.
                PDFType2Function function = new PDFType2Function(true);
                // Each entry lies between 0 and 1. The literals are single-precision roundings of
                // two-decimal values, such as 0.2199999988079071 for 0.22. Writing 0.22 here
                // instead would store a slightly different double.
                function.C1 = new double[] { 0, 0.2199999988079071, 0.23000000417232513, 0.15000000596046448 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                // In a Separation space the colorant names the spot ink. An output device that has
                // a separation of that name paints the tint on it directly. Any other device
                // renders the tint through the tint transform into the alternate space.
                colorSpace.Colorant = "PANTONE 4735 C";
                // The tint transform maps the single tint input to the components of the alternate
                // space. C1 must therefore hold as many entries as that space has components, and
                // every C1 array in this file has four.
                colorSpace.TintTransform = function;

                // Colorant and TintTransform are both assigned before the space is passed to the
                // constructor, so the constructor already finds both filled in.
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// Same steps as PANTONE4735 with a lighter C1. Each component here is lower than its
        /// counterpart in 4735, and PANTONE4755 below lowers all four again.
        /// </summary>
        public static PDFPantoneColor PANTONE4745
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.17000000178813934, 0.18000000715255737, 0.10000000149011612 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 4745 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE4755
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 0.05999999865889549 is the single-precision form of 0.06. It is the smallest
                // non-zero entry among the three shades 4735 to 4755.
                function.C1 = new double[] { 0, 0.10000000149011612, 0.11999999731779099, 0.05999999865889549 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 4755 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// Unlike the three shades before it, none of the four C1 entries is zero. At full tint
        /// every output of the transform therefore moves away from zero.
        /// </summary>
        public static PDFPantoneColor PANTONE476
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Worked case, assuming C0 is zeros and N is 1: a tint of 0.4 gives 0.4 × {0.57,
                // 0.80, 1, 0.45} = {0.228, 0.32, 0.4, 0.18}. A tint of 1 gives C1 unchanged.
                function.C1 = new double[] { 0.5699999928474426, 0.800000011920929, 1, 0.44999998807907104 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 476 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE477
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // A C1 entry of 1 is the top of the component range, so at full tint this third
                // output reaches its maximum. 0.5 and 1 are exact in single precision and so carry
                // no trailing digits.
                function.C1 = new double[] { 0.5, 0.8500000238418579, 1, 0.3499999940395355 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 477 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE478
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Compared with PANTONE477, the first entry drops from 0.5 to 0.4 and the fourth
                // from 0.35 to 0.3. The middle two stay near their maximum.
                function.C1 = new double[] { 0.4000000059604645, 0.8600000143051147, 1, 0.30000001192092896 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 478 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE479
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Here, and in every shade down to PANTONE482, the fourth entry is 0. The fourth
                // output then stays at whatever C0 gives for every tint, and never grows with it.
                function.C1 = new double[] { 0.30000001192092896, 0.47999998927116394, 0.5699999928474426, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 479 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// Lighter step of the 479 to 482 run. Each of the three non-zero components falls as the
        /// number rises: first entry 0.30, 0.15, 0.09, 0.05.
        /// </summary>
        public static PDFPantoneColor PANTONE480
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.15000000596046448, 0.28999999165534973, 0.33000001311302185, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 480 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE481
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.09000000357627869, 0.1899999976158142, 0.23000000417232513, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 481 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// Last shade of that run, with C1 = {0.05, 0.11, 0.15, 0}. At full tint no output exceeds
        /// 0.15.
        /// </summary>
        public static PDFPantoneColor PANTONE482
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.05000000074505806, 0.10999999940395355, 0.15000000596046448, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 482 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE483
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The first entry returns to 0 while the third is 1. At full tint this shade
                // reaches the maximum in one component and adds 0.6 in the fourth.
                function.C1 = new double[] { 0, 0.9100000262260437, 1, 0.6000000238418579 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 483 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE484
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.949999988079071, 1, 0.28999999165534973 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 484 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE485
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Worked case, assuming C0 is zeros and N is 1: a tint of 0.5 gives {0, 0.475,
                // 0.5, 0}. Two outputs stay at zero for any tint because their C1 entries are 0.
                function.C1 = new double[] { 0, 0.949999988079071, 1, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 485 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE486
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 486 to 489 form a lightening run with zero first and fourth entries. The second
                // entry falls 0.47, 0.35, 0.26, 0.15 as the number rises.
                function.C1 = new double[] { 0, 0.4699999988079071, 0.4099999964237213, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 486 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE487
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.3499999940395355, 0.2800000011920929, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 487 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE488
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.25999999046325684, 0.1899999976158142, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 488 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE489
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.15000000596046448, 0.10999999940395355, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 489 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE490
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The large fourth entry, 0.72, sets this shade apart from 484 to 489. 491 and 492
                // below lower it to 0.52 and 0.3.
                function.C1 = new double[] { 0, 0.7400000095367432, 1, 0.7200000286102295 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 490 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE491
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.7900000214576721, 1, 0.5199999809265137 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 491 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE492
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 0.699999988079071 is the single-precision form of 0.7. It is the same literal
                // that appears again in PANTONE497 and PANTONE5115.
                function.C1 = new double[] { 0, 0.699999988079071, 0.6600000262260437, 0.30000001192092896 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 492 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE493
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The 493 to 496 run ends with a zero fourth entry from 494 on. The second entry
                // falls 0.46, 0.33, 0.24, 0.16 across it.
                function.C1 = new double[] { 0, 0.46000000834465027, 0.23000000417232513, 0.05000000074505806 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 493 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE494
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.33000001311302185, 0.12999999523162842, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 494 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE495
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.23999999463558197, 0.10999999940395355, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 495 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE496
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Lightest of that run, with C1 = {0, 0.16, 0.09, 0}. At a tint of 0.5, assuming
                // C0 zeros and N of 1, the outputs are {0, 0.08, 0.045, 0}.
                function.C1 = new double[] { 0, 0.1599999964237213, 0.09000000357627869, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 496 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE497
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The fourth entry, 0.78, is the largest fourth entry among 476 to 503. The 497 to
                // 503 run then lowers it step by step to 0 at 503.
                function.C1 = new double[] { 0, 0.699999988079071, 1, 0.7799999713897705 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 497 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE498
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.6399999856948853, 1, 0.6000000238418579 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 498 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE499
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.5799999833106995, 1, 0.49000000953674316 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 499 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE500
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // From this shade on the third entry drops well below 1, to 0.21. The run 500 to
                // 503 lightens every component together.
                function.C1 = new double[] { 0, 0.3799999952316284, 0.20999999344348907, 0.10999999940395355 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 500 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE501
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.27000001072883606, 0.12999999523162842, 0.029999999329447746 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 501 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE502
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 0.009999999776482582 is single-precision 0.01, the smallest non-zero entry in
                // the file. At half tint it yields an output of about 0.005, assuming C0 zeros and
                // N of 1.
                function.C1 = new double[] { 0, 0.18000000715255737, 0.10000000149011612, 0.009999999776482582 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 502 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE503
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Closes the three-digit run 497 to 503 with a zero fourth entry, which leaves
                // only two outputs free to grow with the tint.
                function.C1 = new double[] { 0, 0.10999999940395355, 0.07999999821186066, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 503 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// The four-digit shades 4975 to 5035 follow 503 rather than sitting in numeric order. Each
        /// property is independent, so the order of declarations has no effect on any color.
        /// </summary>
        public static PDFPantoneColor PANTONE4975
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.7300000190734863, 1, 0.800000011920929 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 4975 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE4985
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The third and fourth entries are the same literal, 0.47999998927116394, the
                // single-precision form of 0.48. Those two outputs therefore stay equal at every
                // tint whenever C0 gives them equal starting values.
                function.C1 = new double[] { 0, 0.5899999737739563, 0.47999998927116394, 0.47999998927116394 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 4985 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE4995
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.47999998927116394, 0.3799999952316284, 0.3400000035762787 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 4995 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5005
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 4975 to 5035 lighten in every non-zero component. The fourth entry runs 0.8,
                // 0.48, 0.34, 0.23, 0.11, 0.07, 0.03.
                function.C1 = new double[] { 0, 0.3799999952316284, 0.27000001072883606, 0.23000000417232513 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5005 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5015
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 0.25 is exactly representable in single precision, so it appears without the
                // trailing digits that 0.15 and 0.11 carry.
                function.C1 = new double[] { 0, 0.25, 0.15000000596046448, 0.10999999940395355 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5015 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5025
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.18000000715255737, 0.11999999731779099, 0.07000000029802322 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5025 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5035
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.10000000149011612, 0.09000000357627869, 0.029999999329447746 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5035 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE504
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The second and third entries are both 1, so at full tint those two outputs sit
                // at the top of the range. 504 to 506 keep them there while the first and fourth
                // decrease.
                function.C1 = new double[] { 0.6499999761581421, 1, 1, 0.3499999940395355 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 504 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE505
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Every entry here, 0.5, 1, 1 and 0.25, is exact in binary and so carries no
                // trailing digits.
                function.C1 = new double[] { 0.5, 1, 1, 0.25 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 505 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE506
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.44999998807907104, 1, 1, 0.15000000596046448 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 506 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE507
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The 507 to 510 run starts with a small first entry, 0.11, which becomes 0.04 at
                // 508 and 0 from 509 on.
                function.C1 = new double[] { 0.10999999940395355, 0.44999998807907104, 0.2199999988079071, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 507 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE508
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.03999999910593033, 0.3400000035762787, 0.10999999940395355, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 508 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE509
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0, 0.23999999463558197, 0.07000000029802322, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 509 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE510
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Lightest of the 507 to 510 run: C1 = {0, 0.17, 0.06, 0}. At full tint no output
                // exceeds 0.17.
                function.C1 = new double[] { 0, 0.17000000178813934, 0.05999999865889549, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 510 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE511
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 511 and 512 are the last shades in the three-digit groups with a non-zero fourth
                // entry. From 513 to 517 the last two entries are 0.
                function.C1 = new double[] { 0.6000000238418579, 1, 0.44999998807907104, 0.30000001192092896 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 511 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE512
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.5, 1, 0.15000000596046448, 0.10000000149011612 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 512 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE513
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // The last two entries are 0, so only the first two outputs respond to the tint.
                // For example, a tint of 0.5 gives {0.22, 0.415, 0, 0} when C0 is zeros and N is
                // 1.
                function.C1 = new double[] { 0.4399999976158142, 0.8299999833106995, 0, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 513 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE514
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.15000000596046448, 0.5, 0, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 514 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE515
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.07000000029802322, 0.3799999952316284, 0, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 515 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE516
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 0.029999999329447746 is single-precision 0.03. The first entry falls 0.44, 0.15,
                // 0.07, 0.03 across 513 to 516, then reaches 0 at 517.
                function.C1 = new double[] { 0.029999999329447746, 0.27000001072883606, 0, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 516 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE517
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Only the second entry is non-zero. Three of the four outputs stay at C0's values
                // for every tint, and the second grows at most to 0.18.
                function.C1 = new double[] { 0, 0.18000000715255737, 0, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 517 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5115
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 0.75 and 1 are exact in single precision. 0.699999988079071 and
                // 0.15000000596046448 are the single-precision forms of 0.7 and 0.15.
                function.C1 = new double[] { 0.75, 1, 0.699999988079071, 0.15000000596046448 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5115 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5125
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // 5125 to 5175 keep a zero fourth entry and lighten in each of the other three.
                // The first entry falls 0.65, 0.47, 0.30, 0.17, 0.08, 0.05.
                function.C1 = new double[] { 0.6499999761581421, 0.8600000143051147, 0.49000000953674316, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5125 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5135
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.4699999988079071, 0.6399999856948853, 0.2800000011920929, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5135 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5145
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.30000001192092896, 0.4399999976158142, 0.12999999523162842, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5145 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5155
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Worked case, assuming C0 is zeros and N is 1: a tint of 0.5 gives {0.085, 0.145,
                // 0.04, 0}.
                function.C1 = new double[] { 0.17000000178813934, 0.28999999165534973, 0.07999999821186066, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5155 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5165
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.07999999821186066, 0.17000000178813934, 0.05000000074505806, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5165 C";
                colorSpace.TintTransform = function;

                return new PDFPantoneColor(colorSpace);
            }
        }
        public static PDFPantoneColor PANTONE5175
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                // Lightest shade in this part of the class: no entry exceeds 0.1. Full tint
                // therefore yields small outputs in three components and zero in the fourth.
                function.C1 = new double[] { 0.05000000074505806, 0.10000000149011612, 0.029999999329447746, 0 };

                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 5175 C";
                colorSpace.TintTransform = function;

                // The color returned here is created on this read, so object.ReferenceEquals on
                // two reads of PANTONE5175 is false. Callers that need one shared instance must
                // store the first result themselves.
                return new PDFPantoneColor(colorSpace);
            }
        }
    }
}
