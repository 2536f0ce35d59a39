/*
 * Provides a block of named spot colors as static read-only properties of the partial
 * PDFPantoneColor class, each built from scratch inside its getter. Every getter follows the same
 * three steps. It creates a PDFType2Function whose C1 array holds four output values, wraps that
 * function and a colorant name in a new PDFSeparationColorSpace, and passes the space to the
 * PDFPantoneColor constructor. The getters read or write no field, so each read returns new,
 * independent objects. Properties come in runs, a three-digit series followed by its four-digit
 * companions, so the listing is not in numeric order.
 */
using GARSALIX.Components.PDF4NET.Graphics.ColorSpaces;
using System.Drawing;
using System.Resources;
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	/// <summary>
	/// Class representing predefined Pantone colors.
	/// </summary>
	public partial class PDFPantoneColor : PDFSeparationColor
	{
		#region Properties

		/// <summary>
		/// Static read-only property whose getter rebuilds everything on every read. Two reads
		/// therefore give two distinct PDFPantoneColor objects that are not equal by reference, so
		/// keep the returned value if one shared instance is wanted.
		/// </summary>
		public static PDFPantoneColor PANTONE518
		{
			get
			{
				// Every getter in this block passes true to the PDFType2Function constructor. What
				// that flag does is decided inside PDFType2Function, so keep the value the same
				// across all getters unless one color needs to differ on purpose.
				PDFType2Function tintTransform = new PDFType2Function(true);

				// A PDF Type 2 function returns exactly C1 at input 1.0, so a full-strength tint
				// of 518 yields the four outputs 0.7, 1, 0.55 and 0.25. The f suffix makes each
				// literal a float that is widened to double, so 0.7f is stored as about 0.69999999
				// rather than exactly 0.7.
				tintTransform.C1 = new double[]{0.7f, 1, 0.55f, 0.25f};

				// Creating the color space inside the getter keeps each returned color
				// independent. Changing Colorant or TintTransform on one result leaves the next
				// read untouched.
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				// Separation inks are identified by this exact name, so spelling, spacing and the
				// trailing C all matter. The name must also stay paired with the C1 values above
				// it.
				cs.Colorant = "PANTONE 518 C";
				// The function built at the top of the getter is handed over here, and the getter
				// keeps no other reference to it once it returns.
				cs.TintTransform = tintTransform;
				// The separation space is the constructor's only argument, so everything specific
				// to this ink, its name and its tint function, reaches the color through it.
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Built the same way as PANTONE518; only the C1 array and the colorant string differ.
		/// Editing one without the other would label one ink with another ink's values.
		/// </summary>
		public static PDFPantoneColor PANTONE519
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				// At full tint this returns 0.67, 1, 0.3 and 0.1. Every property in this block has
				// exactly four C1 entries, so a consumer sized for four output components fits all
				// of them.
				tintTransform.C1 = new double[]{0.67f, 1, 0.3f, 0.1f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 519 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// The last C1 entry is 0, so at input 1.0 the fourth output is 0 as well, because the Type
		/// 2 function returns C1 unchanged at that end of its domain.
		/// </summary>
		public static PDFPantoneColor PANTONE520
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.64f, 1, 0.12f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 520 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// From 521 through 524 the last two C1 entries are both zero, so only the first two
		/// outputs can be nonzero at full tint; here they are 0.27 and 0.47.
		/// </summary>
		public static PDFPantoneColor PANTONE521
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.27f, 0.47f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 521 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Same shape as 521 with smaller leading entries, 0.17 and 0.37. The getter still
		/// allocates a new function, space and color on each read.
		/// </summary>
		public static PDFPantoneColor PANTONE522
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.17f, 0.37f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 522 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		public static PDFPantoneColor PANTONE523
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				// If this function's C0 is all zeros and its exponent is 1, a tint of 0.5 gives
				// half of each entry: 0.05, 0.13, 0 and 0. Other C0 or exponent settings change
				// the midpoints but never the result at 1.0, which is always C1.
				tintTransform.C1 = new double[]{0.1f, 0.26f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 523 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Smallest entries of the 518 to 524 run: 0.06 and 0.15, with the last two zero as in the
		/// three properties before it.
		/// </summary>
		public static PDFPantoneColor PANTONE524
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.06f, 0.15f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 524 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// First of the four-digit names. It follows 524 here, so properties are grouped by series
		/// rather than sorted by number. At full tint this gives 0.8, 1, 0.85 and 0.25.
		/// </summary>
		public static PDFPantoneColor PANTONE5185
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.8f, 1, 0.85f, 0.25f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5185 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// None of the four C1 entries is zero here, so every output component is nonzero at full
		/// tint: 0.72, 0.9, 0.75 and 0.15.
		/// </summary>
		public static PDFPantoneColor PANTONE5195
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.72f, 0.9f, 0.75f, 0.15f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5195 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// From 5205 through 5245 the fourth C1 entry is 0 while the first three stay nonzero; here
		/// they are 0.5, 0.58 and 0.5.
		/// </summary>
		public static PDFPantoneColor PANTONE5205
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.5f, 0.58f, 0.5f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5205 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.28, 0.35, 0.24 and 0. The colorant "PANTONE 5215 C" must stay unique
		/// among these properties, since two getters with one name but different C1 values would
		/// give one ink two appearances.
		/// </summary>
		public static PDFPantoneColor PANTONE5215
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.28f, 0.35f, 0.24f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5215 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Same pattern as 5205 with first three entries 0.17, 0.25 and 0.15.
		/// </summary>
		public static PDFPantoneColor PANTONE5225
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.17f, 0.25f, 0.15f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5225 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.1, 0.15, 0.1 and 0. Like every getter here, it uses no static state of
		/// its own, so concurrent reads do not share objects.
		/// </summary>
		public static PDFPantoneColor PANTONE5235
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.1f, 0.15f, 0.1f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5235 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Last of the 5185 run. Its entries 0.06, 0.08 and 0.07 are the smallest in that run, and
		/// the fourth is 0.
		/// </summary>
		public static PDFPantoneColor PANTONE5245
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.06f, 0.08f, 0.07f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5245 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Starts the 525 series, listed after the four-digit 52x5 run. Full tint gives 0.84, 1,
		/// 0.45 and 0.05.
		/// </summary>
		public static PDFPantoneColor PANTONE525
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.84f, 1, 0.45f, 0.05f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 525 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.76, 1, 0.07 and 0. The second entry is 1, as in 525 and 527.
		/// </summary>
		public static PDFPantoneColor PANTONE526
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.76f, 1, 0.07f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 526 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Two trailing zeros here, 0.73, 1, 0 and 0, so only the first two outputs are nonzero;
		/// the same holds for 528 through 531.
		/// </summary>
		public static PDFPantoneColor PANTONE527
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.73f, 1, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 527 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.41 and 0.55 for the first two outputs and 0 for the rest.
		/// </summary>
		public static PDFPantoneColor PANTONE528
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.41f, 0.55f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 528 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// First two entries 0.26 and 0.4; the third and fourth outputs are 0 at every tint if C0
		/// is zero there too.
		/// </summary>
		public static PDFPantoneColor PANTONE529
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.26f, 0.4f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 529 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Same two-nonzero shape with 0.18 and 0.31.
		/// </summary>
		public static PDFPantoneColor PANTONE530
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.18f, 0.31f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 530 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Last of the 525 series; full tint gives 0.1, 0.2, 0 and 0.
		/// </summary>
		public static PDFPantoneColor PANTONE531
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.1f, 0.2f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 531 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Starts the 5255 run, in which every third C1 entry is 0. Here the first entry is 1, so
		/// that component reaches its full value at tint 1.0.
		/// </summary>
		public static PDFPantoneColor PANTONE5255
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.8f, 0, 0.55f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5255 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.77, 0.7, 0 and 0.4.
		/// </summary>
		public static PDFPantoneColor PANTONE5265
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.77f, 0.7f, 0, 0.4f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5265 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.6, 0.47, 0 and 0.3; the zero third entry is shared by the whole 5255
		/// run.
		/// </summary>
		public static PDFPantoneColor PANTONE5275
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.6f, 0.47f, 0, 0.3f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5275 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.31, 0.27, 0 and 0.2.
		/// </summary>
		public static PDFPantoneColor PANTONE5285
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.31f, 0.27f, 0, 0.2f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5285 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.2, 0.15, 0 and 0.1.
		/// </summary>
		public static PDFPantoneColor PANTONE5295
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.2f, 0.15f, 0, 0.1f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5295 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.14, 0.1, 0 and 0.06.
		/// </summary>
		public static PDFPantoneColor PANTONE5305
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.14f, 0.1f, 0, 0.06f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5305 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Last of the 5255 run; entries 0.06, 0.06, 0 and 0.05 are its smallest.
		/// </summary>
		public static PDFPantoneColor PANTONE5315
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.06f, 0.06f, 0, 0.05f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5315 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Starts the 532 series. The leading entry is 1 for 532, 533 and 534, and here the outputs
		/// at full tint are 1, 0.8, 0.7 and 0.25.
		/// </summary>
		public static PDFPantoneColor PANTONE532
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.8f, 0.7f, 0.25f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 532 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 1, 0.83, 0.46 and 0.13.
		/// </summary>
		public static PDFPantoneColor PANTONE533
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.83f, 0.46f, 0.13f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 533 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 1, 0.8, 0.3 and 0.05.
		/// </summary>
		public static PDFPantoneColor PANTONE534
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.8f, 0.3f, 0.05f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 534 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// From 535 through 538 the fourth entry is 0; here the first three are 0.42, 0.27 and
		/// 0.07.
		/// </summary>
		public static PDFPantoneColor PANTONE535
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.42f, 0.27f, 0.07f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 535 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.31, 0.2, 0.05 and 0.
		/// </summary>
		public static PDFPantoneColor PANTONE536
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.31f, 0.2f, 0.05f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 536 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.22, 0.12, 0.03 and 0.
		/// </summary>
		public static PDFPantoneColor PANTONE537
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.22f, 0.12f, 0.03f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 537 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Last of the 532 series; full tint gives 0.12, 0.07, 0.02 and 0.
		/// </summary>
		public static PDFPantoneColor PANTONE538
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.12f, 0.07f, 0.02f, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 538 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Starts the 539 series, in which every third C1 entry is 0. Here full tint gives 1, 0.49,
		/// 0 and 0.7.
		/// </summary>
		public static PDFPantoneColor PANTONE539
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.49f, 0, 0.7f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 539 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 1, 0.55, 0 and 0.55; the first and fourth entries are equal only by
		/// value, not by any shared constant.
		/// </summary>
		public static PDFPantoneColor PANTONE540
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.55f, 0, 0.55f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 540 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 1, 0.57, 0 and 0.38.
		/// </summary>
		public static PDFPantoneColor PANTONE541
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.57f, 0, 0.38f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 541 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.62, 0.22, 0 and 0.03.
		/// </summary>
		public static PDFPantoneColor PANTONE542
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.62f, 0.22f, 0, 0.03f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 542 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// From 543 through 545 both the third and fourth entries are 0; here the first two are
		/// 0.41 and 0.11.
		/// </summary>
		public static PDFPantoneColor PANTONE543
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.41f, 0.11f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 543 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.3, 0.06, 0 and 0.
		/// </summary>
		public static PDFPantoneColor PANTONE544
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.3f, 0.06f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 544 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Last of the 539 series; full tint gives 0.22, 0.03, 0 and 0.
		/// </summary>
		public static PDFPantoneColor PANTONE545
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.22f, 0.03f, 0, 0};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 545 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Starts the 5395 run, in which the third C1 entry is always 0. Full tint gives 1, 0.44, 0
		/// and 0.76.
		/// </summary>
		public static PDFPantoneColor PANTONE5395
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.44f, 0, 0.76f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5395 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.58, 0.17, 0 and 0.46.
		/// </summary>
		public static PDFPantoneColor PANTONE5405
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.58f, 0.17f, 0, 0.46f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5405 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.42, 0.08, 0 and 0.4.
		/// </summary>
		public static PDFPantoneColor PANTONE5415
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.42f, 0.08f, 0, 0.4f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5415 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.3, 0.04, 0 and 0.31.
		/// </summary>
		public static PDFPantoneColor PANTONE5425
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.3f, 0.04f, 0, 0.31f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5425 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.13, 0.03, 0 and 0.17.
		/// </summary>
		public static PDFPantoneColor PANTONE5435
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.13f, 0.03f, 0, 0.17f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5435 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.08, 0.01, 0 and 0.13.
		/// </summary>
		public static PDFPantoneColor PANTONE5445
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.08f, 0.01f, 0, 0.13f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5445 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Both the second and third entries are 0 here, so only the first and fourth outputs, 0.06
		/// and 0.09, are nonzero at full tint.
		/// </summary>
		public static PDFPantoneColor PANTONE5455
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.06f, 0, 0, 0.09f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5455 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Starts the 546 series, in which the third C1 entry is always 0. Full tint gives 0.95,
		/// 0.09, 0 and 0.83.
		/// </summary>
		public static PDFPantoneColor PANTONE546
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.95f, 0.09f, 0, 0.83f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 546 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 1, 0.19, 0 and 0.75.
		/// </summary>
		public static PDFPantoneColor PANTONE547
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.19f, 0, 0.75f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 547 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 1, 0.24, 0 and 0.64.
		/// </summary>
		public static PDFPantoneColor PANTONE548
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0.24f, 0, 0.64f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 548 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.52, 0.06, 0 and 0.25.
		/// </summary>
		public static PDFPantoneColor PANTONE549
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.52f, 0.06f, 0, 0.25f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 549 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.38, 0.04, 0 and 0.19.
		/// </summary>
		public static PDFPantoneColor PANTONE550
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.38f, 0.04f, 0, 0.19f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 550 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.27, 0.03, 0 and 0.13.
		/// </summary>
		public static PDFPantoneColor PANTONE551
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.27f, 0.03f, 0, 0.13f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 551 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Last of the 546 series. The second and third entries are both 0, leaving 0.15 and 0.09
		/// as the only nonzero outputs.
		/// </summary>
		public static PDFPantoneColor PANTONE552
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.15f, 0, 0, 0.09f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 552 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Starts the final run, where the second C1 entry is 0 instead of the third. Full tint
		/// gives 1, 0, 0.18 and 0.83.
		/// </summary>
		public static PDFPantoneColor PANTONE5463
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{1, 0, 0.18f, 0.83f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5463 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Full tint gives 0.82, 0, 0.28 and 0.52.
		/// </summary>
		public static PDFPantoneColor PANTONE5473
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.82f, 0, 0.28f, 0.52f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5473 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		/// <summary>
		/// Last property of the block, built by the same three steps as every other getter. Full
		/// tint gives 0.62, 0, 0.21 and 0.31.
		/// </summary>
		public static PDFPantoneColor PANTONE5483
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true);

				tintTransform.C1 = new double[]{0.62f, 0, 0.21f, 0.31f};

				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5483 C";
				cs.TintTransform = tintTransform;
				PDFPantoneColor returnColorSpace = new PDFPantoneColor(cs);
				return returnColorSpace;
			}
		}

		#endregion
	}
}
