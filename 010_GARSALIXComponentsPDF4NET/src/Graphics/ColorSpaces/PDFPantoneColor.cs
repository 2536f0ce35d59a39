/*
 * Builds named spot colours as separation colours. Each static property creates a fresh
 * PDFType2Function whose C1 array holds four output values, and sets it as the tint transform of a
 * new PDFSeparationColorSpace whose Colorant is the ink name. That space then goes to the
 * protected constructor, which passes it on to PDFSeparationColor. FromName maps a name string
 * onto two of these properties and returns null for every other string. Every getter builds new
 * objects on each read, so callers receive independent instances and no static state is shared
 * between them.
 */
using System;
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	/// <summary>
	/// Represents PANTONE Spot Color Type
	/// </summary>
	public partial class PDFPantoneColor : PDFSeparationColor
	{
		/// <summary>
		/// Hands the separation space straight to PDFSeparationColor and adds no state of its own.
		/// Because it is protected, outside code cannot call it and gets instances through the
		/// static properties or FromName instead.
		/// </summary>
		protected PDFPantoneColor(PDFSeparationColorSpace separation) 
			: base(separation)
		{
		}

		/// <summary>
		/// Resolves a colorant string to a colour by reading the matching property, so the result
		/// is a newly built instance rather than a shared one. Only two names are recognised; every
		/// other property in this class has no case here and yields null, so callers must check the
		/// result. A property meant to be reachable by name needs its own case added with exactly
		/// the same string as its Colorant.
		/// </summary>
		public static PDFPantoneColor FromName(string pantoneName)
		{
			// A switch on a string compares ordinally and case-sensitively, so "pantone yellow c"
			// or a name with a trailing space falls through to default. A null pantoneName also
			// reaches default instead of throwing.
			switch (pantoneName)
			{
				case "PANTONE Yellow C":
					// The property getter runs on each call, so FromName("PANTONE Yellow C") twice
					// gives two separate objects, and changes made to one are not seen in the
					// other.
					return PDFPantoneColor.Yellow;
                case "PANTONE Yellow 012 C":
                    // This string must stay identical to the Colorant set inside Yellow012; if the
                    // two drift apart, lookups by the name actually written to the separation stop
                    // resolving.
                    return PDFPantoneColor.Yellow012;
				default:
					// An unrecognised name is reported as null rather than as an exception, which
					// leaves the fallback choice to the caller.
					return null;
			}
		}

		#region [.Pantone Yellow.]
		/// <summary>
		/// Each read rebuilds both the function and the separation space, so reusing one colour for
		/// many operations means keeping the returned object rather than reading the property
		/// again.
		/// </summary>
		public static PDFPantoneColor Yellow
		{
			get
			{
				PDFType2Function t = new PDFType2Function(true);
                // C1 is the output of the exponential-interpolation function at full tint, one
                // value per output component, so its length has to match the components the
                // separation's output side expects. The float literals are widened to double, so
                // 0.01f is stored as about 0.0099999998 rather than exactly 0.01.
                t.C1 = new double[] { 0, 0.01f, 1, 0 };

				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                // The Colorant is the ink name carried by the separation and is also the key
                // FromName switches on, so for the two named cases both strings must match
                // character for character.
                sep.Colorant = "PANTONE Yellow C";
				// Linking the function as TintTransform is what turns a tint value on this
				// separation into the four C1-based outputs; a separation without it has nothing
				// to map tints through.
				sep.TintTransform = t;

				// The finished space is wrapped in a new colour and returned; nothing is kept in a
				// static field, so later reads start from scratch.
				return new PDFPantoneColor(sep);
			}
		}
		#endregion

        #region [.Pantone Yellow 012.]
        /// <summary>
        /// Reachable through FromName with "PANTONE Yellow 012 C". Its C1 differs from Yellow only
        /// in the second slot: 0.04 against 0.01.
        /// </summary>
        public static PDFPantoneColor Yellow012
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.04f, 1, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Yellow 012 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Orange 021.]
        /// <summary>
        /// Has no FromName case. Its C1 of {0, 0.53, 1, 0} is nearly the same as HexachromeOrange's
        /// {0, 0.52, 1, 0}, so the two mostly differ by colorant name.
        /// </summary>
        public static PDFPantoneColor Orange021
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.53f, 1, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Orange 021 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Warm Red.]
        /// <summary>
        /// Only the two middle slots are non-zero, at 0.75 and 0.9. Like most properties here, it
        /// can be obtained only by reading the property.
        /// </summary>
        public static PDFPantoneColor WarmRed
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.75f, 0.9f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Warm Red C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Red 032.]
        /// <summary>
        /// Against WarmRed, the middle pair moves from 0.75/0.9 to 0.9/0.86. Colorant and C1 are
        /// set independently, so changing one never updates the other.
        /// </summary>
        public static PDFPantoneColor Red032
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.9f, 0.86f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Red 032 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Rubine Red.]
        /// <summary>
        /// Carries a small non-zero fourth value, 0.04f, next to a full second slot of 1 and a
        /// third slot of 0.15.
        /// </summary>
        public static PDFPantoneColor RubineRed
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 1, 0.15f, 0.04f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Rubine Red C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Rhodamine Red.]
        /// <summary>
        /// The first slot is non-zero here (0.03) while the third is zero, the opposite placement
        /// from RubineRed, whose third slot is 0.15 and first is 0.
        /// </summary>
        public static PDFPantoneColor RhodamineRed
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0.03f, 0.89f, 0, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Rhodamine Red C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Purple.]
        /// <summary>
        /// Same layout as RhodamineRed, {first, second, 0, 0}, with a larger first value of 0.38
        /// and a second value of 0.88.
        /// </summary>
        public static PDFPantoneColor Purple
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0.38f, 0.88f, 0, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Purple C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Violet.]
        /// <summary>
        /// Both leading slots are near or at full, 0.98 and 1, and the trailing two are zero.
        /// </summary>
        public static PDFPantoneColor Violet
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0.98f, 1, 0, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Violet C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Blue 072.]
        /// <summary>
        /// C1 is {1, 0.88, 0, 0.05}; ReflexBlue below keeps the same layout with 0.73 in the second
        /// slot and 0.02 in the fourth.
        /// </summary>
        public static PDFPantoneColor Blue072
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 1, 0.88f, 0, 0.05f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Blue 072 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Reflex Blue.]
        /// <summary>
        /// Differs from Blue072 only in the second and fourth slots, so swapping the two colours
        /// changes exactly those two outputs.
        /// </summary>
        public static PDFPantoneColor ReflexBlue
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 1, 0.73f, 0, 0.02f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Reflex Blue C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Process Blue.]
        /// <summary>
        /// A full first slot with 0.1 in both the second and the fourth.
        /// </summary>
        public static PDFPantoneColor ProcessBlue
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 1, 0.1f, 0, 0.1f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Process Blue C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Green.]
        /// <summary>
        /// Only the first and third slots are set, at 1 and 0.59.
        /// </summary>
        public static PDFPantoneColor Green
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 1, 0, 0.59f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Green C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Black.]
        /// <summary>
        /// Unlike ProcessBlack's single full value in the last slot, this spreads over three slots
        /// (0.13, 0.49 and 0.98), so the two black entries give different outputs at full tint.
        /// </summary>
        public static PDFPantoneColor Black
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.13f, 0.49f, 0.98f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Black C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Process Yellow.]
        /// <summary>
        /// The four Process properties each put a single 1 in one slot: Cyan first, Magenta second,
        /// Yellow third, Black fourth. The slot position, not the colorant text, decides which
        /// output receives the value, so that order must be kept.
        /// </summary>
        public static PDFPantoneColor ProcessYellow
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0, 1, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Process Yellow C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Process Magenta.]
        /// <summary>
        /// A 1 in the second slot only, matching the single-slot pattern of the other Process
        /// entries.
        /// </summary>
        public static PDFPantoneColor ProcessMagenta
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 1, 0, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Process Magenta C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Process Cyan.]
        /// <summary>
        /// A 1 in the first slot only.
        /// </summary>
        public static PDFPantoneColor ProcessCyan
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 1, 0, 0, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Process Cyan C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Process Black.]
        /// <summary>
        /// A 1 in the fourth slot only; compare Black, which spreads its values over three slots.
        /// </summary>
        public static PDFPantoneColor ProcessBlack
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0, 0, 1 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Process Black C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Hexachrome Yellow.]
        /// <summary>
        /// The Hexachrome entries follow the Process slots with values just under full: here the
        /// third slot is 0.98 with a small 0.01 in the second.
        /// </summary>
        public static PDFPantoneColor HexachromeYellow
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.01f, 0.98f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Hexachrome Yellow C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Hexachrome Orange.]
        /// <summary>
        /// Shares the third-slot value of 1 with Orange021 and differs from it by 0.01 in the
        /// second slot.
        /// </summary>
        public static PDFPantoneColor HexachromeOrange
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.52f, 1, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Hexachrome Orange C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Hexachrome Magenta.]
        /// <summary>
        /// A single second-slot value of 0.97 against ProcessMagenta's 1.
        /// </summary>
        public static PDFPantoneColor HexachromeMagenta
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.97f, 0, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Hexachrome Magenta C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Hexachrome Cyan.]
        /// <summary>
        /// A single first-slot value of 0.98 against ProcessCyan's 1.
        /// </summary>
        public static PDFPantoneColor HexachromeCyan
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0.98f, 0, 0, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Hexachrome Cyan C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Hexachrome Green.]
        /// <summary>
        /// Two slots set, 0.93 first and 1 third, with the others zero.
        /// </summary>
        public static PDFPantoneColor HexachromeGreen
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0.93f, 0, 1, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Hexachrome Green C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone Hexachrome Black.]
        /// <summary>
        /// The fourth slot is full and the other three carry 0.01 each, so the output is not a pure
        /// last-slot value like ProcessBlack's.
        /// </summary>
        public static PDFPantoneColor HexachromeBlack
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0.01f, 0.01f, 0.01f, 1 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE Hexachrome Black C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 100.]
        /// <summary>
        /// The numeric properties drop the space and the " C" suffix from the colorant: PANTONE100
        /// writes "PANTONE 100 C". Entries 100 to 102 change only the third slot: 0.51, 0.79, 0.95.
        /// </summary>
        public static PDFPantoneColor PANTONE100
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0, 0.51f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 100 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 101.]
        /// <summary>
        /// Third slot 0.79, between PANTONE100's 0.51 and PANTONE102's 0.95.
        /// </summary>
        public static PDFPantoneColor PANTONE101
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0, 0.79f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 101 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 102.]
        /// <summary>
        /// Third slot 0.95, the highest of the 100 to 102 group.
        /// </summary>
        public static PDFPantoneColor PANTONE102
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0, 0.95f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 102 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 103.]
        /// <summary>
        /// Entries 103 to 105 keep {0, 0.03, 1} in the first three slots and raise only the fourth:
        /// 0.18, 0.3, 0.5.
        /// </summary>
        public static PDFPantoneColor PANTONE103
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.03f, 1, 0.18f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 103 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 104.]
        /// <summary>
        /// Fourth slot 0.3, between PANTONE103 and PANTONE105.
        /// </summary>
        public static PDFPantoneColor PANTONE104
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.03f, 1, 0.3f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 104 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 105.]
        /// <summary>
        /// Fourth slot 0.5, the largest in the 103 to 105 group.
        /// </summary>
        public static PDFPantoneColor PANTONE105
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.03f, 1, 0.5f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 105 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 106.]
        /// <summary>
        /// Entries 106 to 108 raise the second slot (0.02, 0.04, 0.06) together with the third
        /// (0.69, 0.79, 0.95), with the fourth at zero.
        /// </summary>
        public static PDFPantoneColor PANTONE106
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.02f, 0.69f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 106 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 107.]
        /// <summary>
        /// Second 0.04 and third 0.79.
        /// </summary>
        public static PDFPantoneColor PANTONE107
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.04f, 0.79f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 107 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 108.]
        /// <summary>
        /// Second 0.06 and third 0.95.
        /// </summary>
        public static PDFPantoneColor PANTONE108
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.06f, 0.95f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 108 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 109.]
        /// <summary>
        /// Entries 109 to 112 hold the third slot at 1 and vary the fourth: 0, 0.07, 0.27, 0.38,
        /// while the second stays between 0.1 and 0.12.
        /// </summary>
        public static PDFPantoneColor PANTONE109
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.1f, 1, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 109 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 110.]
        /// <summary>
        /// Second 0.12 with fourth 0.07.
        /// </summary>
        public static PDFPantoneColor PANTONE110
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.12f, 1, 0.07f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 110 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 111.]
        /// <summary>
        /// Second 0.11 with fourth 0.27.
        /// </summary>
        public static PDFPantoneColor PANTONE111
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.11f, 1, 0.27f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 111 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 112.]
        /// <summary>
        /// Second back at 0.1 with fourth 0.38, the largest in this group.
        /// </summary>
        public static PDFPantoneColor PANTONE112
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.1f, 1, 0.38f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 112 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 113.]
        /// <summary>
        /// Entries 113 to 115 use second slots of 0.07, 0.08, 0.09 and third slots of 0.66, 0.73,
        /// 0.8, with the fourth at zero.
        /// </summary>
        public static PDFPantoneColor PANTONE113
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.07f, 0.66f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 113 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 114.]
        /// <summary>
        /// Second 0.08 and third 0.73.
        /// </summary>
        public static PDFPantoneColor PANTONE114
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.08f, 0.73f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 114 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 115.]
        /// <summary>
        /// Second 0.09 and third 0.8.
        /// </summary>
        public static PDFPantoneColor PANTONE115
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.09f, 0.8f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 115 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 116.]
        /// <summary>
        /// Entries 116 to 119 fix the third slot at 1. The fourth grows 0, 0.15, 0.27, 0.49, and
        /// the second runs 0.16, 0.18, 0.18, 0.12.
        /// </summary>
        public static PDFPantoneColor PANTONE116
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.16f, 1, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 116 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 117.]
        /// <summary>
        /// Second 0.18 with fourth 0.15.
        /// </summary>
        public static PDFPantoneColor PANTONE117
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.18f, 1, 0.15f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 117 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 118.]
        /// <summary>
        /// Same second slot as PANTONE117 (0.18) and a higher fourth, 0.27.
        /// </summary>
        public static PDFPantoneColor PANTONE118
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.18f, 1, 0.27f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 118 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 119.]
        /// <summary>
        /// The second slot drops to 0.12 while the fourth reaches 0.49.
        /// </summary>
        public static PDFPantoneColor PANTONE119
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.12f, 1, 0.49f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 119 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 120.]
        /// <summary>
        /// Entries 120 to 123 step the second slot 0.09, 0.11, 0.17, 0.24 and the third 0.58, 0.69,
        /// 0.8, 0.94, with the fourth at zero.
        /// </summary>
        public static PDFPantoneColor PANTONE120
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.09f, 0.58f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 120 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 121.]
        /// <summary>
        /// Second 0.11 and third 0.69.
        /// </summary>
        public static PDFPantoneColor PANTONE121
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.11f, 0.69f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 121 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 122.]
        /// <summary>
        /// Second 0.17 and third 0.8.
        /// </summary>
        public static PDFPantoneColor PANTONE122
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.17f, 0.8f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 122 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 123.]
        /// <summary>
        /// Second 0.24 and third 0.94.
        /// </summary>
        public static PDFPantoneColor PANTONE123
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.24f, 0.94f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 123 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 124.]
        /// <summary>
        /// Entries 124 to 126 fix the third slot at 1 with second slots of 0.28, 0.26, 0.25 and
        /// fourth slots of 0.06, 0.26, 0.37.
        /// </summary>
        public static PDFPantoneColor PANTONE124
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.28f, 1, 0.06f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 124 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 125.]
        /// <summary>
        /// Second and fourth are both 0.26.
        /// </summary>
        public static PDFPantoneColor PANTONE125
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.26f, 1, 0.26f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 125 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 126.]
        /// <summary>
        /// Second 0.25 with fourth 0.37, the largest of this group.
        /// </summary>
        public static PDFPantoneColor PANTONE126
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.25f, 1, 0.37f };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 126 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 1205.]
        /// <summary>
        /// Entries 1205 to 1225 raise the second slot (0.05, 0.09, 0.17) and the third (0.31, 0.45,
        /// 0.62), with first and fourth at zero.
        /// </summary>
        public static PDFPantoneColor PANTONE1205
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.05f, 0.31f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 1205 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 1215.]
        /// <summary>
        /// Second 0.09 and third 0.45.
        /// </summary>
        public static PDFPantoneColor PANTONE1215
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.09f, 0.45f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 1215 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

        #region [.Pantone 1225.]
        /// <summary>
        /// Second 0.17 and third 0.62, the highest values of the 1205 to 1225 group.
        /// </summary>
        public static PDFPantoneColor PANTONE1225
        {
            get
            {
                PDFType2Function t = new PDFType2Function(true);
                t.C1 = new double[] { 0, 0.17f, 0.62f, 0 };

                PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
                sep.Colorant = "PANTONE 1225 C";
                sep.TintTransform = t;

                return new PDFPantoneColor(sep);
            }
        }
        #endregion

    }
}
