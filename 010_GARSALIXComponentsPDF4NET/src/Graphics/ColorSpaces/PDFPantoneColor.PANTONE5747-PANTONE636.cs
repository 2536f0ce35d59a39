/*
 * Exposes a set of named spot colors as static read-only properties of PDFPantoneColor, each built
 * the same way in three steps. A PDFType2Function gets a four-component C1 array. A
 * PDFSeparationColorSpace names the ink through Colorant and takes that function as its
 * TintTransform. A PDFPantoneColor is then wrapped around the finished color space. In a PDF Type
 * 2 (exponential interpolation) function, C1 is the output at input 1.0, so each array is the
 * fallback value for full-strength ink when the named colorant cannot be reproduced. No state is
 * shared between properties, no call order is needed, and two reads of one property return
 * distinct instances.
 */
using GARSALIX.Components.PDF4NET.Functions;
using System.Drawing;
using System.Resources;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// At tint 1.0 this ink falls back to 0.32, 0, 1, 0.79. Its first and fourth components are
        /// the highest of the 57x7 group that follows.
        /// </summary>
        public static PDFPantoneColor PANTONE5747
        {
            get
            {
                // Nothing is cached in a static field: every read reruns the whole getter,
                // allocating a new function, color space and color, so the cost is paid per
                // access.
                PDFType2Function function = new PDFType2Function(true);
                // Each literal has an f suffix, so it is rounded to single precision and then
                // widened into the double array; 0.32f therefore arrives as roughly 0.3199999928,
                // not exactly 0.32.
                function.C1 = new double[] { 0.32f, 0.00f, 1.00f, 0.79f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                // The colorant string, not the property name, is what reaches the separation color
                // space. It keeps the space and the trailing C that the identifier drops, and a
                // different spelling here names a different ink.
                cs.Colorant = "PANTONE 5747 C";
                // Attaching the function makes it the mapping from a tint in the 0 to 1 range to
                // the four-component fallback value.
                cs.TintTransform = function;
                // The color space is fully configured before the color is built, so the
                // constructor receives it with colorant and transform already set.
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint yields 0.27, 0, 0.95, 0.55. The long literals such as 0.2700000107288360f
        /// spell out the single-precision value in decimal, so after the f rounding they equal
        /// 0.27f, 0.95f and 0.55f.
        /// </summary>
        public static PDFPantoneColor PANTONE5757
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.2700000107288360f, 0.00f, 0.9499999880790710f, 0.550000011920929f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5757 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform gives 0.15, 0, 0.68, 0.39. Every nonzero component is lower
        /// than in PANTONE5757; the third, for example, drops from 0.95 to 0.68.
        /// </summary>
        public static PDFPantoneColor PANTONE5767
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.1500000059604640f, 0.00f, 0.6800000071525570f, 0.389999985694885f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5767 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0.10, 0, 0.49, 0.28. 0.1000000014901160f rounds to the same float as
        /// 0.1f, so the stored double is about 0.1000000015.
        /// </summary>
        public static PDFPantoneColor PANTONE5777
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.1000000014901160f, 0.00f, 0.4900000095367430f, 0.280000001192093f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5777 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0.07, 0, 0.31, 0.13. The second component stays zero here,
        /// as in every property from PANTONE5747 to PANTONE587.
        /// </summary>
        public static PDFPantoneColor PANTONE5787
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0700000002980232f, 0.00f, 0.3100000023841860f, 0.129999995231628f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5787 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0.05, 0, 0.24, 0.09. 0.0500000007450580f and 0.0900000035762787f are the
        /// single-precision forms of 0.05 and 0.09 written out in decimal.
        /// </summary>
        public static PDFPantoneColor PANTONE5797
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0500000007450580f, 0.00f, 0.2399999946355820f, 0.0900000035762787f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5797 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform returns 0.02, 0, 0.14, 0.03. These are the smallest values in
        /// the 57x7 run, which steps down from PANTONE5747's 0.32, 0, 1, 0.79.
        /// </summary>
        public static PDFPantoneColor PANTONE5807
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0199999995529652f, 0.00f, 0.1400000005960460f, 0.0299999993294477f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5807 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0.02, 0, 1, 0.72. The third component is at its 1.0 maximum while the
        /// first is only 0.02.
        /// </summary>
        public static PDFPantoneColor PANTONE581
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0199999995529652f, 0.00f, 1.00f, 0.720000028610229f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 581 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0.13, 0, 1, 0.46. Compared with PANTONE581, the first
        /// component rises by 0.11 and the fourth falls by 0.26.
        /// </summary>
        public static PDFPantoneColor PANTONE582
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.1299999952316280f, 0.00f, 1.00f, 0.460000008344650f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 582 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0.23, 0, 1, 0.17. This is the last entry of the 581 to 583 run whose
        /// third component is exactly 1.00f.
        /// </summary>
        public static PDFPantoneColor PANTONE583
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.2300000041723130f, 0.00f, 1.00f, 0.170000001788139f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 583 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform yields 0.12, 0, 0.79, 0.06. The third component drops below 1
        /// here for the first time since PANTONE5807.
        /// </summary>
        public static PDFPantoneColor PANTONE584
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.1199999973177990f, 0.00f, 0.7900000214576720f, 0.0599999986588955f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 584 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0.11, 0, 0.66, 0.02. The fourth component, stored from
        /// 0.0199999995529652f, is the single-precision 0.02 widened to double.
        /// </summary>
        public static PDFPantoneColor PANTONE585
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.1099999994039540f, 0.00f, 0.6600000262260440f, 0.0199999995529652f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 585 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0.09, 0, 0.53, 0. The fourth component is exactly zero, the
        /// first time it is zero in this sequence.
        /// </summary>
        public static PDFPantoneColor PANTONE586
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0900000035762787f, 0.00f, 0.5299999713897710f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 586 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0.05, 0, 0.40, 0. As with PANTONE586, only the first and third
        /// components are nonzero.
        /// </summary>
        public static PDFPantoneColor PANTONE587
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0500000007450580f, 0.00f, 0.4000000059604650f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 587 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform returns 0, 0, 0.91, 0.79. The first component is written 0.0f,
        /// and it stays zero in every property from here through PANTONE620.
        /// </summary>
        public static PDFPantoneColor PANTONE5815
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.9100000262260440f, 0.789999997615814f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5815 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0, 0.02, 0.87, 0.59. The second component is nonzero, which sets this
        /// entry apart from all the 57x7 and 58x entries before it.
        /// </summary>
        public static PDFPantoneColor PANTONE5825
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0199999995529652f, 0.8700000047683720f, 0.589999973773956f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5825 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0, 0.02, 0.67, 0.40. The fourth literal 0.400000005960465f
        /// is the single-precision 0.4, the same value PANTONE601 writes as 0.4000000059604650f.
        /// </summary>
        public static PDFPantoneColor PANTONE5835
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0199999995529652f, 0.6700000166893010f, 0.400000005960465f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5835 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0, 0.01, 0.47, 0.30. 0.00999999977648258f rounds to the same float as
        /// 0.01f, so the second component is just under 0.01 as a double.
        /// </summary>
        public static PDFPantoneColor PANTONE5845
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00999999977648258f, 0.469999998807907f, 0.300000011920929f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5845 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform yields 0, 0, 0.31, 0.18. The second component returns to zero
        /// after the three entries above that carried 0.01 or 0.02.
        /// </summary>
        public static PDFPantoneColor PANTONE5855
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.3100000023841860f, 0.180000007152557f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5855 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0, 0, 0.25, 0.13. 0.25f is exactly representable in binary, so it
        /// widens to exactly 0.25 with no rounding.
        /// </summary>
        public static PDFPantoneColor PANTONE5865
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.25f, 0.129999995231628f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5865 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0, 0, 0.26, 0.11. The third value is higher than
        /// PANTONE5865's 0.25 while the fourth is lower, so the 58x5 run does not fall steadily.
        /// </summary>
        public static PDFPantoneColor PANTONE5875
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.2599999904632570f, 0.109999999403954f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 5875 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0, 0, 0.29, 0. Only the third of the four components is nonzero, and the
        /// same holds for PANTONE601 and PANTONE602.
        /// </summary>
        public static PDFPantoneColor PANTONE600
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.2899999916553500f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 600 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform returns 0, 0, 0.40, 0. The array is the same as PANTONE587's
        /// apart from the first component, which is zero here instead of 0.05.
        /// </summary>
        public static PDFPantoneColor PANTONE601
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.4000000059604650f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 601 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0, 0, 0.5, 0. 0.5f is exact in binary, so the third component widens
        /// to exactly 0.5.
        /// </summary>
        public static PDFPantoneColor PANTONE602
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.5f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 602 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0, 0, 0.69, 0.01. The fourth component becomes nonzero
        /// again, starting a rise that reaches 0.07 by PANTONE605.
        /// </summary>
        public static PDFPantoneColor PANTONE603
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.6899999976158140f, 0.00999999977648258f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 603 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0, 0, 0.88, 0.03. 0.0299999993294477f is the single-precision 0.03,
        /// slightly below 0.03 once widened.
        /// </summary>
        public static PDFPantoneColor PANTONE604
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.8799999952316280f, 0.0299999993294477f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 604 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform yields 0, 0.02, 1, 0.07. Both the second component and a 1.00f
        /// third component appear together here.
        /// </summary>
        public static PDFPantoneColor PANTONE605
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0199999995529652f, 1.00f, 0.0700000002980232f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 605 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0, 0.04, 1, 0.12. Compared with PANTONE605, the second component
        /// doubles from 0.02 to 0.04 and the fourth rises from 0.07 to 0.12.
        /// </summary>
        public static PDFPantoneColor PANTONE606
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0399999991059303f, 1.00f, 0.119999997317791f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 606 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0, 0, 0.18, 0.01. The third value falls sharply from
        /// PANTONE606's 1.0, so neighboring numbers do not imply similar arrays.
        /// </summary>
        public static PDFPantoneColor PANTONE607
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.1800000071525570f, 0.00999999977648258f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 607 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0, 0, 0.32, 0.02. 0.319999992847443f is the single-precision 0.32, the
        /// same value PANTONE5747 writes as 0.32f.
        /// </summary>
        public static PDFPantoneColor PANTONE608
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.319999992847443f, 0.0199999995529652f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 608 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform returns 0, 0, 0.46, 0.04. Both nonzero components grow from
        /// PANTONE608, by 0.14 and 0.02.
        /// </summary>
        public static PDFPantoneColor PANTONE609
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.4599999982118610f, 0.0399999991059303f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 609 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0, 0, 0.58, 0.06. The f suffix rounds 0.5799999982118610f to the
        /// nearest float, so the array holds the single-precision 0.58, not the longer decimal as
        /// written.
        /// </summary>
        public static PDFPantoneColor PANTONE610
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.5799999982118610f, 0.0599999986588955f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 610 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0, 0.01, 0.92, 0.11. The second component reappears at 0.01
        /// after being zero for 607 to 610.
        /// </summary>
        public static PDFPantoneColor PANTONE611
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00999999977648258f, 0.920000016689301f, 0.109999999403954f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 611 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0, 0.02, 1, 0.20. The third component reaches the 1.0 maximum, as it
        /// also does in PANTONE613, 619 and 620.
        /// </summary>
        public static PDFPantoneColor PANTONE612
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0199999995529652f, 1.00f, 0.200000002980232f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 612 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform yields 0, 0.04, 1, 0.30. 0.300000011920929f is the
        /// single-precision 0.3, just above 0.3 once widened.
        /// </summary>
        public static PDFPantoneColor PANTONE613
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0399999991059303f, 1.00f, 0.300000011920929f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 613 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0, 0, 0.20, 0.04. The second component is zero again, unlike the 615
        /// to 620 entries that follow.
        /// </summary>
        public static PDFPantoneColor PANTONE614
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00f, 0.200000002980232f, 0.0399999991059303f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 614 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0, 0.01, 0.27, 0.06. The third literal 0.270000010728836f is
        /// the same float as 0.27f, matching PANTONE5757's first component.
        /// </summary>
        public static PDFPantoneColor PANTONE615
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.00999999977648258f, 0.270000010728836f, 0.0599999986588955f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 615 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0, 0.02, 0.35, 0.09. Each of the three nonzero components is higher than
        /// in PANTONE615.
        /// </summary>
        public static PDFPantoneColor PANTONE616
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0199999995529652f, 0.349999994039536f, 0.0900000035762787f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 616 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform returns 0, 0.02, 0.48, 0.17. The second component stays at
        /// 0.02 while the third and fourth continue to rise.
        /// </summary>
        public static PDFPantoneColor PANTONE617
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0199999995529652f, 0.479999989271164f, 0.170000001788139f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 617 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0, 0.03, 0.87, 0.30. The third component matches PANTONE5825's 0.87
        /// but the fourth is lower, 0.30 against 0.59.
        /// </summary>
        public static PDFPantoneColor PANTONE618
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0299999993294477f, 0.8700000047683720f, 0.300000011920929f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 618 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0, 0.04, 1, 0.43. 0.430000007152557f is the single-precision
        /// 0.43 widened into the double array.
        /// </summary>
        public static PDFPantoneColor PANTONE619
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0399999991059303f, 1.00f, 0.430000007152557f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 619 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0, 0.05, 1, 0.53. This is the last property whose first component is
        /// zero; PANTONE621 onward set it above zero.
        /// </summary>
        public static PDFPantoneColor PANTONE620
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.0f, 0.0500000007450580f, 1.00f, 0.529999971389771f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 620 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform yields 0.13, 0, 0.10, 0.02. The first component is nonzero
        /// again and the second is zero, the reverse of the 5815 to 620 block.
        /// </summary>
        public static PDFPantoneColor PANTONE621
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.129999995231628f, 0.00f, 0.100000001490116f, 0.0199999995529652f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 621 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0.24, 0, 0.19, 0.04. Every nonzero component is higher than in
        /// PANTONE621.
        /// </summary>
        public static PDFPantoneColor PANTONE622
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.239999994635582f, 0.00f, 0.189999997615814f, 0.0399999991059303f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 622 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0.32, 0, 0.24, 0.10. 0.100000001490116f is the
        /// single-precision 0.1, the same float PANTONE5777 writes as 0.1000000014901160f.
        /// </summary>
        public static PDFPantoneColor PANTONE623
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.319999992847443f, 0.00f, 0.239999994635582f, 0.100000001490116f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 623 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0.44, 0, 0.35, 0.20. The first component grows by 0.12 from PANTONE623
        /// and the fourth doubles from 0.10 to 0.20.
        /// </summary>
        public static PDFPantoneColor PANTONE624
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.439999997615814f, 0.00f, 0.349999994039536f, 0.200000002980232f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 624 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform returns 0.56, 0, 0.44, 0.33. 0.330000013113022f is the
        /// single-precision 0.33, slightly above it once widened.
        /// </summary>
        public static PDFPantoneColor PANTONE625
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.560000002384186f, 0.00f, 0.439999997615814f, 0.330000013113022f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 625 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0.76, 0, 0.64, 0.62. The fourth component almost doubles from
        /// PANTONE625's 0.33.
        /// </summary>
        public static PDFPantoneColor PANTONE626
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.759999990463257f, 0.00f, 0.639999985694885f, 0.620000004768372f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 626 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0.90, 0, 0.75, 0.83. 0.75f is exact in binary, so the third
        /// component widens to exactly 0.75.
        /// </summary>
        public static PDFPantoneColor PANTONE627
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.899999976158142f, 0.00f, 0.75f, 0.829999983310699f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 627 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0.19, 0, 0.06, 0. The fourth component drops to zero after the high 0.83
        /// of PANTONE627.
        /// </summary>
        public static PDFPantoneColor PANTONE628
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.189999997615814f, 0.00f, 0.0599999986588955f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 628 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform yields 0.34, 0, 0.09, 0. 0.0900000035762787f is the same float
        /// PANTONE5797 and PANTONE586 use for 0.09.
        /// </summary>
        public static PDFPantoneColor PANTONE629
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.340000003576279f, 0.00f, 0.0900000035762787f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 629 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 0.47, 0, 0.11, 0. Only the first and third components are nonzero, as
        /// in PANTONE628, 629, 635 and 636.
        /// </summary>
        public static PDFPantoneColor PANTONE630
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.469999998807907f, 0.00f, 0.109999999403954f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 630 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0.67, 0, 0.12, 0.02. The fourth component turns nonzero
        /// again at 0.02.
        /// </summary>
        public static PDFPantoneColor PANTONE631
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.670000016689301f, 0.00f, 0.119999997317791f, 0.0199999995529652f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 631 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0.92, 0, 0.15, 0.05. The first component is the highest in this sequence
        /// that is not exactly 1.00f.
        /// </summary>
        public static PDFPantoneColor PANTONE632
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.920000016689301f, 0.00f, 0.150000005960464f, 0.0500000007450580f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 632 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the transform returns 1, 0, 0.10, 0.25. The first component is written 1.00f
        /// and so widens to exactly 1.0.
        /// </summary>
        public static PDFPantoneColor PANTONE633
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 1.00f, 0.00f, 0.100000001490116f, 0.25f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 633 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint maps to 1, 0, 0.09, 0.40. It differs from PANTONE633 in the third component,
        /// 0.09 against 0.10, and in the fourth, 0.40 against 0.25.
        /// </summary>
        public static PDFPantoneColor PANTONE634
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 1.00f, 0.00f, 0.0900000035762787f, 0.400000005960465f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 634 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// At tint 1.0 the fallback is 0.32, 0, 0.08, 0. The first value is the same float as
        /// PANTONE623's 0.319999992847443f, though the other components differ.
        /// </summary>
        public static PDFPantoneColor PANTONE635
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.319999992847443f, 0.00f, 0.0799999982118607f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 635 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }

        /// <summary>
        /// Full tint gives 0.45, 0, 0.09, 0. 0.449999988079071f is the single-precision 0.45, just
        /// below it once widened into the double array.
        /// </summary>
        public static PDFPantoneColor PANTONE636
        {
            get
            {
                PDFType2Function function = new PDFType2Function(true);
                function.C1 = new double[] { 0.449999988079071f, 0.00f, 0.0900000035762787f, 0.00f };
                PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
                cs.Colorant = "PANTONE 636 C";
                cs.TintTransform = function;
                PDFPantoneColor color = new PDFPantoneColor(cs);
                return color;
            }
        }
    }
}
