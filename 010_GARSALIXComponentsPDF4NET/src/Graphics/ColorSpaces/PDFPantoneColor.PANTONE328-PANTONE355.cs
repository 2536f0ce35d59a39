/*
 * Supplies one batch of named spot colors for the partial PDFPantoneColor class as static
 * read-only properties. Each getter builds a Type 2 (exponential) PDF function and sets its C1
 * array to four values. It then attaches that function as the tint transform of a new separation
 * color space whose colorant is the ink name, and passes the color space to the PDFPantoneColor
 * constructor. No state is shared between properties or between calls, because every read
 * allocates a fresh function, array, color space and color. Within a getter, the function and
 * color space are fully configured before the finished color space is handed to the constructor on
 * the last line.
 */
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	public partial class PDFPantoneColor : PDFSeparationColor
	{
		

		/// <summary>
		/// PANTONE 328 C entry. Its four steps are the template that every other property here
		/// repeats; entries differ only in the colorant string and the four C1 values.
		/// </summary>
		public static PDFPantoneColor PANTONE328
		{
			get
			{
				// The Boolean argument is passed unchanged to the PDFType2Function constructor,
				// and every entry in this batch passes true.
				PDFType2Function C1 = new PDFType2Function(true);
				// Under the PDF Type 2 formula y = C0 + x^N·(C1 − C0), a full tint of x = 1 gives
				// 1^N = 1, so the output equals C1 whatever C0 and N hold. A full-strength PANTONE
				// 328 C therefore evaluates to {1, 0, 0.45, 0.32}. Every entry here uses four
				// elements, so each tint transform returns four output values.
				C1.C1 = new double[] {1, 0, 0.45, 0.32};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				// The colorant is the separation name written into the PDF, and output devices
				// pick the ink plate by this name. A change in spelling, spacing or the trailing "
				// C" produces a different separation, not the same ink.
				sep.Colorant = "PANTONE 328 C";
				// Attaching the function as the tint transform lets a renderer without this ink
				// approximate the color by evaluating the function at the requested tint.
				sep.TintTransform = C1;
				// Because the object is created here on each read, two reads of the same property
				// never return the same instance. Changing one returned color leaves every later
				// read unaffected.
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// Compared with 328, PANTONE 329 raises the third value from 0.45 to 0.46 and the last
		/// from 0.32 to 0.46. At full tint it yields {1, 0, 0.46, 0.46}.
		/// </summary>
		public static PDFPantoneColor PANTONE329
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// The second C1 value is 0 in every entry of this batch, from 328 through 355.
				C1.C1 = new double[] {1, 0, 0.46, 0.46};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 329 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 330 C closes the 328–330 run. Its last value, 0.6, is the highest of those
		/// three.
		/// </summary>
		public static PDFPantoneColor PANTONE330
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// Full tint traces to {1, 0, 0.48, 0.6}, since the Type 2 formula returns C1
				// unchanged at x = 1.
				C1.C1 = new double[] {1, 0, 0.48, 0.6};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 330 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// The four-digit entries start here, after 330, rather than in strict numeric order.
		/// Lookups go by property name, so the order of declarations has no effect on any result.
		/// </summary>
		public static PDFPantoneColor PANTONE3242
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// Here the first value is below 1 and the last is 0, so a full tint yields {0.37,
				// 0, 0.18, 0}.
				C1.C1 = new double[] {0.37, 0, 0.18, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3242 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3252 C follows the same construction as 3242 with larger first and third values,
		/// 0.47 and 0.24.
		/// </summary>
		public static PDFPantoneColor PANTONE3252
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {0.47, 0, 0.24, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3252 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3262 C. The property name is the ink number without spaces, while the colorant
		/// string keeps the "PANTONE " prefix and " C" suffix.
		/// </summary>
		public static PDFPantoneColor PANTONE3262
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// Spacing inside the array initializer varies between entries and has no effect on
				// the stored values.
				C1.C1 = new double[] { 0.71, 0, 0.33, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3262 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3272 C reaches 1 in the first position while its last value stays 0. The later
		/// members of the 32x2 run then increase only the third and fourth values.
		/// </summary>
		public static PDFPantoneColor PANTONE3272
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.44, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3272 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3282 C gives {1, 0, 0.46, 0.15} at full tint.
		/// </summary>
		public static PDFPantoneColor PANTONE3282
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.46, 0.15};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3282 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3292
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.49, 0.46};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3292 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3302 C ends the 32x2 run. Its last value of 0.69 is the largest in that run: 0,
		/// 0, 0, 0, 0.15, 0.46, 0.69.
		/// </summary>
		public static PDFPantoneColor PANTONE3302
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.54, 0.69};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3302 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// The 32x5 run begins here and uses the same four-step construction. Only the colorant
		/// digits and the C1 numbers change.
		/// </summary>
		public static PDFPantoneColor PANTONE3245
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {0.34, 0, 0.19, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3245 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3255
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// At full tint PANTONE 3255 C evaluates to {0.49, 0, 0.28, 0}.
				C1.C1 = new double[] { 0.49, 0, 0.28, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3255 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3265
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.69, 0, 0.37, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3265 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3275
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.95, 0, 0.47, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3275 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3285 C is the first entry of its run with a nonzero last value, 0.07.
		/// </summary>
		public static PDFPantoneColor PANTONE3285
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.5, 0.07};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3285 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3295
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.53, 0.21};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3295 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3305 C ends the 32x5 run with {1, 0, 0.61, 0.61}.
		/// </summary>
		public static PDFPantoneColor PANTONE3305
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.61, 0.61};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3305 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// The 32x8 run begins here. Its first value rises from 0.43 through 0.59 and 0.9, then
		/// stays at 1 from 3278 onward.
		/// </summary>
		public static PDFPantoneColor PANTONE3248
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.43, 0, 0.24, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3248 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3258
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.59, 0, 0.33, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3258 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3268
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// PANTONE 3268 C gives {0.9, 0, 0.49, 0} at full tint.
				C1.C1 = new double[] { 0.9, 0, 0.49, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3268 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3278
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.55, 0.05};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3278 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3288 C differs from 3278 only in the last two values: the third drops from 0.55
		/// to 0.54 and the last rises from 0.05 to 0.2.
		/// </summary>
		public static PDFPantoneColor PANTONE3288
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.54, 0.2};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3288 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3298
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.57, 0.42};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3298 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3308 C ends the 32x8 run. Its last value, 0.72, is the highest of any entry in
		/// this batch.
		/// </summary>
		public static PDFPantoneColor PANTONE3308
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.6, 0.72};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3308 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// The three-digit numbers resume here with 331. Each three-digit name maps to a colorant
		/// string of the form "PANTONE 331 C".
		/// </summary>
		public static PDFPantoneColor PANTONE331
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {0.24, 0, 0.16, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 331 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE332
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// PANTONE 332 C yields {0.3, 0, 0.2, 0} at full tint.
				C1.C1 = new double[] { 0.3, 0, 0.2, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 332 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE333
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {0.43, 0, 0.27, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 333 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 334 C jumps to a first value of 1 after 333's 0.43 and picks up a small last
		/// value, 0.03.
		/// </summary>
		public static PDFPantoneColor PANTONE334
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.6, 0.03};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 334 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE335
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.65, 0.3};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 335 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// At full tint PANTONE 336 C evaluates to {1, 0, 0.67, 0.47}.
		/// </summary>
		public static PDFPantoneColor PANTONE336
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.67, 0.47};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 336 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 337 C starts a lighter sequence again, with a first value of 0.31 and a last
		/// value of 0.
		/// </summary>
		public static PDFPantoneColor PANTONE337
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.31, 0, 0.2, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 337 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE338
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {0.47, 0, 0.32, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 338 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE339
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// PANTONE 339 C gives {0.84, 0, 0.56, 0} at full tint.
				C1.C1 = new double[] { 0.84, 0, 0.56, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 339 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE340
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 1, 0, 0.66, 0.09};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 340 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE341
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 1, 0, 0.67, 0.29};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 341 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE342
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 1, 0, 0.71, 0.43};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 342 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 343 C is the only entry in this batch whose first value is 0.98 rather than 1 or
		/// a lower round value.
		/// </summary>
		public static PDFPantoneColor PANTONE343
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.98, 0, 0.72, 0.61};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 343 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// The 33x5 and 34x5 four-digit run starts here and keeps the same construction as every
		/// other entry.
		/// </summary>
		public static PDFPantoneColor PANTONE3375
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {0.35, 0, 0.25, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3375 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3385
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.45, 0, 0.33, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3385 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3395
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.61, 0, 0.45, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3395 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3405
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// PANTONE 3405 C evaluates to {0.85, 0, 0.65, 0} at full tint.
				C1.C1 = new double[] { 0.85, 0, 0.65, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3405 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3415
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.77, 0.22};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3415 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE3425
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.78, 0.42};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3425 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 3435 C ends the four-digit run with {1, 0, 0.81, 0.66}.
		/// </summary>
		public static PDFPantoneColor PANTONE3435
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.81, 0.66};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 3435 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		

		/// <summary>
		/// The three-digit numbers resume at 344 and run without gaps to 355.
		/// </summary>
		public static PDFPantoneColor PANTONE344
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.27, 0, 0.23, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 344 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE345
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.38, 0, 0.32, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 345 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE346
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.55, 0, 0.47, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 346 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE347
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// PANTONE 347 C gives {1, 0, 0.86, 0.03} at full tint.
				C1.C1 = new double[] {1, 0, 0.86, 0.03};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 347 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE348
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.85, 0.24};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 348 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE349
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] {1, 0, 0.91, 0.42};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 349 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 350 C is one of two entries here whose third C1 value reaches 1; the other is
		/// 355. Its first value, 0.79, is lower than its third.
		/// </summary>
		public static PDFPantoneColor PANTONE350
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// Full tint yields {0.79, 0, 1, 0.75}, taken directly from C1.
				C1.C1 = new double[] {0.79, 0, 1, 0.75};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 350 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 351 C has the smallest first value in this batch, 0.17.
		/// </summary>
		public static PDFPantoneColor PANTONE351
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.17, 0, 0.16, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 351 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE352
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.27, 0, 0.25, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 352 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE353
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				C1.C1 = new double[] { 0.38, 0, 0.36, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 353 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		public static PDFPantoneColor PANTONE354
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// PANTONE 354 C evaluates to {0.8, 0, 0.9, 0} at full tint, with its third value
				// above its first.
				C1.C1 = new double[] { 0.8, 0, 0.9, 0 };
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 354 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

		/// <summary>
		/// PANTONE 355 C is the last entry in this batch. It shares the same four-step construction
		/// and returns a new color on each read.
		/// </summary>
		public static PDFPantoneColor PANTONE355
		{
			get
			{
				PDFType2Function C1 = new PDFType2Function(true);
				// At full tint this yields {0.94, 0, 1, 0}, so the third value sits at 1 while the
				// last stays 0.
				C1.C1 = new double[] { 0.94, 0, 1, 0};
				PDFSeparationColorSpace sep = new PDFSeparationColorSpace();
				sep.Colorant = "PANTONE 355 C";
				sep.TintTransform = C1;
				return new PDFPantoneColor(sep);
			}
		}

	}
}
