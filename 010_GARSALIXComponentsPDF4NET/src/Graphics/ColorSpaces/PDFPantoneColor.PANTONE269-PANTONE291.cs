/*
 * Supplies a run of named spot colours as static properties on the partial PDFPantoneColor class.
 * Each colour is a Separation colour space whose colorant string names the ink and whose Type 2
 * (exponential interpolation) tint transform maps one tint value onto four alternate-space
 * components, given by C1. Every getter builds a new function, a new colour space and a new
 * PDFPantoneColor on each read, so no state is shared between reads and changing one returned
 * colour never affects another. Inside a getter the steps run in a fixed sequence: configure the
 * function, name the colorant, attach the function, then wrap the space in the returned colour.
 */
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
    /// <summary>
    /// Pantone colors.
    /// </summary>
    public partial class PDFPantoneColor : PDFSeparationColor
    {
        /// <summary>
        /// PANTONE 269 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE269
        {
            // Builds new objects on every read rather than caching them, so two reads of
            // PANTONE269 return distinct instances and reference equality between them does not
            // hold.
            get
            {
                // Every getter here passes true and afterwards sets only C1, so C0, the domain and
                // the exponent keep whatever values the function is constructed with.
                PDFType2Function tintTransform = new PDFType2Function(true);
                // In a PDF Type 2 function C1 is the output at input 1.0, the alternate-space
                // colour of a full-strength tint, and its length fixes how many components the
                // transform yields, here four. Under the standard form y = C0 + x^N·(C1 − C0),
                // with C0 all zeros and N of 1, a tint of 0.5 would give about 0.39, 0.5, 0,
                // 0.165.
                tintTransform.C1 = new double[] { 0.77999997138977051, 1, 0, 0.33000001311302185 };
                // The space is filled in before it is wrapped, so the PDFPantoneColor receives it
                // with both the ink name and the function already in place.
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                // In a Separation space the colorant string names the ink that the content paints
                // with, and devices match it by name, so the exact spelling, spaces included,
                // decides which spot ink is addressed.
                colorSpace.Colorant = "PANTONE 269 C";
                // Where the device has no colorant of that name, the result of this function in
                // the alternate space is painted instead, so C1 sets the fallback appearance.
                colorSpace.TintTransform = tintTransform;
                // The property name, summary and colorant string carry the same number; callers
                // pick the property by name while the PDF records only the string, so the two must
                // stay in step.
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2635 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2635
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The f-suffixed literals are rounded to single precision and then widened to
                // double; the zeros in the last two slots mean the full-tint colour uses only the
                // first two components, about 0.28 and 0.27.
                tintTransform.C1 = new double[] { 0.28000000119209290f, 0.27000001072883610f, 0f, 0f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2635 C";
                colorSpace.TintTransform = tintTransform;
                // The returned colour is referenced by nothing else in this class, so a caller may
                // alter it without touching later reads of the same property.
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2645 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2645
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Same shape as PANTONE 2635 C but with larger first two entries, about 0.40 and
                // 0.36 against 0.28 and 0.27; the last two stay at zero.
                tintTransform.C1 = new double[] { 0.4000000059604645f, 0.36000001430511480f, 0f, 0f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2645 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2655 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2655
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Plain double literals here, unlike the f-suffixed neighbours; the first two
                // entries rise again from PANTONE 2645 C, to about 0.54 and 0.49.
                tintTransform.C1 = new double[] { 0.5400000214576721, 0.4900000095367432, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2655 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2665 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2665
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // With C0 all zeros and N of 1, a 25% tint would give about 0.155 and 0.15 for the
                // first two components and zero for the others.
                tintTransform.C1 = new double[] { 0.6200000047683716, 0.6000000238418579, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2665 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2685 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2685
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Unlike the lighter entries before it, the fourth component is non-zero (about
                // 0.10) and the second is at 1, so at full tint only the third slot is empty.
                tintTransform.C1 = new double[] { 0.95999997854232790f, 1f, 0f, 0.10000000149011610f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2685 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2695 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2695
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Differs from PANTONE 2685 C mainly in the fourth entry, about 0.49 against 0.10,
                // with the first entry slightly lower at about 0.91.
                tintTransform.C1 = new double[] { 0.9100000262260437f, 1f, 0f, 0.49000000953674320f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2695 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 270 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE270
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Float and double literals can share this initializer because each float is
                // implicitly widened; the array stays double[] either way.
                tintTransform.C1 = new double[] { 0.3100000023841858, 0.27000001072883610f, 0f, 0f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 270 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 271 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE271
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Compared with PANTONE 270 C both leading entries rise, to about 0.43 and 0.37,
                // while the trailing two stay zero.
                tintTransform.C1 = new double[] { 0.4300000071525574, 0.3700000047683716, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 271 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 272 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE272
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // At full tint the first two components read about 0.58 and 0.48; with C0 all
                // zeros and N of 1, a 10% tint would give about 0.058 and 0.048.
                tintTransform.C1 = new double[] { 0.5799999833106995, 0.47999998927116394, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 272 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 273 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE273
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Here the first entry reaches 1 and the fourth turns non-zero (about 0.08), a
                // departure from the two-component pattern of PANTONE 272 C.
                tintTransform.C1 = new double[] { 1f, 0.95999997854232790f, 0, 0.07999999821186066f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 273 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 274 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE274
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The first two entries are both 1; only the fourth (about 0.28) separates this
                // colour from PANTONE 276 C, which has about 0.58 there.
                tintTransform.C1 = new double[] { 1f, 1f, 0, 0.2800000011920929f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 274 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 275 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE275
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The fourth entry, about 0.43, lies between those of PANTONE 274 C and 276 C, and
                // the first entry sits just under 1 at about 0.98.
                tintTransform.C1 = new double[] { 0.9800000190734863, 1, 0, 0.4300000071525574 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 275 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 276 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE276
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Holds the largest fourth entry of PANTONE 273 C to 276 C, about 0.58, with the
                // first two held at 1.
                tintTransform.C1 = new double[] { 1f, 1f, 0, 0.5799999833106995f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 276 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2705 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2705
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The first literal is a double and the second an f-suffixed float; both end up as
                // doubles near 0.40 and 0.30.
                tintTransform.C1 = new double[] { 0.4000000059604645, 0.3000000119209290f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2705 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2715 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2715
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // About 0.57 and 0.45, higher than PANTONE 2705 C in both leading entries, which
                // is the only difference between the two.
                tintTransform.C1 = new double[] { 0.5699999928474426, 0.4499999880790710f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2715 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2725 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2725
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // With C0 all zeros and N of 1, a 50% tint would give about 0.385 and 0.34,
                // leaving the last two components at zero.
                tintTransform.C1 = new double[] { 0.7699999809265137, 0.6800000071525574, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2725 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2735 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2735
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The first entry reaches 1 and the fourth becomes a small non-zero value, about
                // 0.03.
                tintTransform.C1 = new double[] { 1f, 0.9499999880790710f, 0, 0.02999999932944775f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2735 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2745 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2745
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Matches PANTONE 2735 C in the first three entries (1, about 0.95, 0); only the
                // fourth differs, about 0.15 against 0.03.
                tintTransform.C1 = new double[] { 1f, 0.9499999880790710f, 0, 0.1500000059604645f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2745 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2755 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2755
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The second entry is about 0.97 and the fourth about 0.30; PANTONE 2765 C shares
                // the first three values and raises the fourth.
                tintTransform.C1 = new double[] { 1f, 0.9700000286102295, 0, 0.3000000119209290f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2755 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2765 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2765
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Keeps the leading three entries of PANTONE 2755 C; the fourth rises from about
                // 0.30 to about 0.45.
                tintTransform.C1 = new double[] { 1f, 0.9700000286102295, 0, 0.4499999880790710f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2765 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2706 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2706
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The lightest pair among PANTONE 2706 C, 2716 C and 2726 C, about 0.19 and 0.09,
                // with both trailing entries zero.
                tintTransform.C1 = new double[] { 0.1899999976158142, 0.09000000357627869, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2706 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2716 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2716
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Both leading values are f-suffixed floats widened to double, near 0.45 and 0.29.
                tintTransform.C1 = new double[] { 0.4499999880790710f, 0.28999999165534970f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2716 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2726 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2726
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // With C0 all zeros and N of 1, a 25% tint would give about 0.1975 and 0.165 for
                // the first two components.
                tintTransform.C1 = new double[] { 0.7900000214576721, 0.6600000262260437, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2726 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2736 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2736
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The first entry is 1 and the second about 0.91, with no fourth component;
                // PANTONE 2746 C keeps similar leading values and adds one.
                tintTransform.C1 = new double[] { 1f, 0.9100000262260437f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2736 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2746 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2746
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The second entry nudges up to about 0.92 from PANTONE 2736 C and the fourth
                // becomes about 0.10.
                tintTransform.C1 = new double[] { 1f, 0.9200000166893005, 0, 0.1000000014901161f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2746 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2756 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2756
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Reads 1, about 0.94, 0, about 0.29; PANTONE 2766 C repeats the first three
                // values.
                tintTransform.C1 = new double[] { 1f, 0.9399999976158142, 0, 0.2899999916553497f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2756 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2766 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2766
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Only the fourth entry changes from PANTONE 2756 C, from about 0.29 to about
                // 0.47.
                tintTransform.C1 = new double[] { 1f, 0.9399999976158142, 0, 0.4699999988079071f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2766 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2707 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2707
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // At about 0.17, the first entry is the smallest first entry of any colour in this
                // file; the second is about 0.06.
                tintTransform.C1 = new double[] { 0.17000000178813934, 0.05999999865889549, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2707 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2717 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2717
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // With C0 all zeros and N of 1, a 50% tint would give about 0.145 and 0.06.
                tintTransform.C1 = new double[] { 0.2899999916553497f, 0.1199999973177910f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2717 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2727 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2727
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // About 0.71 and 0.42, so both leading entries are well above those of PANTONE
                // 2717 C, while the trailing two remain zero.
                tintTransform.C1 = new double[] { 0.7099999785423279, 0.4199999868869781f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2727 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2747 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2747
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The second entry drops to about 0.85 while the first stays at 1 and the fourth
                // is about 0.13.
                tintTransform.C1 = new double[] { 1f, 0.8500000238418579f, 0, 0.1299999952316284f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2747 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2757 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2757
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Against PANTONE 2747 C the second entry falls slightly to about 0.82 and the
                // fourth rises to about 0.30.
                tintTransform.C1 = new double[] { 1f, 0.8199999928474426f, 0, 0.3000000119209290f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2757 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2767 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2767
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The fourth entry, about 0.54, is the largest of PANTONE 2747 C, 2757 C and 2767
                // C, and the second entry is about 0.78.
                tintTransform.C1 = new double[] { 1f, 0.7799999713897705f, 0, 0.5400000214576721f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2767 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2708 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2708
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Two small leading values, about 0.26 and 0.10, and no contribution from the last
                // two slots.
                tintTransform.C1 = new double[] { 0.2599999904632568f, 0.1000000014901161f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2708 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2718 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2718
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // With C0 all zeros and N of 1, a 25% tint would give about 0.1675 and 0.1025 for
                // the first two components.
                tintTransform.C1 = new double[] { 0.6700000166893005, 0.4099999964237213f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2718 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2728 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2728
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The first entry is about 0.96 and the second about 0.69, with the fourth still
                // zero, unlike PANTONE 2738 C which follows.
                tintTransform.C1 = new double[] { 0.95999997854232790f, 0.6899999976158142f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2728 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2738 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2738
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The first entry reaches 1 and the fourth is a small value, about 0.02, with the
                // second at about 0.87.
                tintTransform.C1 = new double[] { 1f, 0.8700000047683716f, 0, 0.0199999995529652f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2738 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2748 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2748
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The second literal is a double and the fourth an f-suffixed float; they widen to
                // about 0.88 and 0.14.
                tintTransform.C1 = new double[] { 1f, 0.8799999952316284, 0, 0.1400000005960464f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2748 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2758 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2758
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The second entry is about 0.80 and the fourth about 0.26, continuing the rise in
                // the fourth slot from PANTONE 2748 C.
                tintTransform.C1 = new double[] { 1f, 0.800000011920929f, 0, 0.2599999904632568f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2758 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 2768 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE2768
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Shares the second entry (about 0.78) with PANTONE 2767 C but has a lower fourth
                // entry, about 0.44 against 0.54.
                tintTransform.C1 = new double[] { 1f, 0.7799999713897705f, 0, 0.4399999976158142f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 2768 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 277 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE277
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // About 0.27 and 0.07, so at full tint the second component is roughly a quarter
                // of the first.
                tintTransform.C1 = new double[] { 0.2700000107288361f, 0.07000000029802322f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 277 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 278 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE278
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // An f-suffixed float is followed by a double literal; the array ends up as
                // doubles near 0.39 and 0.14.
                tintTransform.C1 = new double[] { 0.3899999856948853f, 0.14000000059604645, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 278 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 279 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE279
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // With C0 all zeros and N of 1, a 50% tint would give about 0.34 and 0.17.
                tintTransform.C1 = new double[] { 0.6800000071525574, 0.3400000035762787f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 279 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 280 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE280
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Reads 1, about 0.72, 0, about 0.18; PANTONE 281 C keeps the first three values
                // and raises only the fourth.
                tintTransform.C1 = new double[] { 1f, 0.7200000286102295, 0, 0.1800000071525574f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 280 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 281 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE281
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Differs from PANTONE 280 C only in the fourth entry, about 0.32 against 0.18.
                tintTransform.C1 = new double[] { 1f, 0.7200000286102295, 0, 0.3199999928474426f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 281 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 282 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE282
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The second entry falls slightly to about 0.68 and the fourth rises to about
                // 0.54, the largest fourth entry of PANTONE 280 C to 282 C.
                tintTransform.C1 = new double[] { 1f, 0.6800000071525574f, 0, 0.5400000214576721f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 282 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 283 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE283
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // About 0.35 and 0.09, with both trailing entries zero.
                tintTransform.C1 = new double[] { 0.3499999940395355, 0.09000000357627869, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 283 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 284 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE284
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // With C0 all zeros and N of 1, a 20% tint would give about 0.11 and 0.038.
                tintTransform.C1 = new double[] { 0.550000011920929f, 0.1899999976158142f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 284 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 285 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE285
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // About 0.89 and 0.43, still without a fourth component, unlike PANTONE 286 C
                // which follows.
                tintTransform.C1 = new double[] { 0.8899999856948853f, 0.4300000071525574f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 285 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 286 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE286
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Reads 1, about 0.66, 0, about 0.02, so the fourth component is barely above zero
                // at full tint.
                tintTransform.C1 = new double[] { 1f, 0.6600000262260437f, 0, 0.0199999995529652f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 286 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 287 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE287
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Matches PANTONE 286 C in the first entry and nearly in the second (about 0.68),
                // while the fourth rises to about 0.12.
                tintTransform.C1 = new double[] { 1f, 0.6800000071525574f, 0, 0.1199999973177910f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 287 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 288 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE288
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // Mixes f-suffixed floats with a plain double for the fourth entry, about 0.23;
                // all are stored as doubles.
                tintTransform.C1 = new double[] { 1f, 0.6700000166893005f, 0, 0.23000000417232513 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 288 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 289 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE289
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // The fourth entry, about 0.60, is the largest fourth entry of any colour in this
                // file; the second is about 0.64.
                tintTransform.C1 = new double[] { 1f, 0.6399999856948853f, 0, 0.6000000238418579f };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 289 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 290 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE290
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // 0.25f is exactly representable in binary, so widening keeps it at exactly 0.25;
                // the second entry, about 0.02, is the smallest non-zero second entry here.
                tintTransform.C1 = new double[] { 0.25f, 0.0199999995529652f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 290 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }
        /// <summary>
        /// PANTONE 291 C color.
        /// </summary>
        public static PDFPantoneColor PANTONE291
        {
            get
            {
                PDFType2Function tintTransform = new PDFType2Function(true);
                // About 0.33 and 0.03, slightly higher in both leading entries than PANTONE 290 C.
                tintTransform.C1 = new double[] { 0.3300000131130218f, 0.0299999993294477f, 0, 0 };
                PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
                colorSpace.Colorant = "PANTONE 291 C";
                colorSpace.TintTransform = tintTransform;
                return new PDFPantoneColor(colorSpace);
            }
        }

    }
}
