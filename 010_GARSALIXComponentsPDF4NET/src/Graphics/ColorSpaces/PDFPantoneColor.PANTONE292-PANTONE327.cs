/*
 * Builds a fixed set of named spot colors, each exposed as a static read-only property that
 * constructs its value on every read. Every getter takes the same three steps. It creates a
 * PDFType2Function and sets its C1 array to four full-tint values. It makes a new
 * PDFSeparationColorSpace whose Colorant is the printed color name and whose TintTransform is that
 * function. It then passes the space to the PDFPantoneColor constructor. No field or cache is
 * shared between getters, so each read allocates new objects and two reads never return the same
 * instance. Only the colorant name and the C1 values differ from one property to the next.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	public partial class PDFPantoneColor : PDFSeparationColor
	{
		#region PDFPantoneColor
		#region PANTONE_292_C
		/// <summary>
		/// Each read builds a new color, allocating a function, an array, a color space and a
		/// color. Code that uses this color many times should keep the returned object in a
		/// variable rather than reading the property again. Two reads are distinct objects, so a
		/// change made to one returned color does not reach the other.
		/// </summary>
		public static PDFPantoneColor PANTONE292 
		{
			get
			{
				// The function is created and finished before it is attached, so the color space
				// is handed a fully set function. Every getter in this file passes the same true
				// argument; changing it in one getter alone would make that color differ from its
				// neighbours.
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone292Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// A Type 2 (exponential interpolation) function computes C0 + t^N × (C1 − C0) for
				// a tint t. At t = 1 this reduces to C1 whatever C0 and N are, so full tint of
				// this color yields {0.49, 0.11, 0, 0}. Values at lower tints depend on C0 and N,
				// which no getter here sets. The array has four entries, and that count must equal
				// the number of components of the alternate space the separation converts into. In
				// every property of this file, at most one of the second and third entries is
				// non-zero.
				pantone292Function.C1 = new double[]{0.49, 0.11, 0, 0};
				// A new space is made on each read, so setting Colorant or TintTransform on one
				// returned color's space cannot affect any other read.
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone292ColorSpace = new PDFSeparationColorSpace();
				// The colorant string is the separation name an output device uses to select a
				// printing plate. A device that does not know the name renders through the tint
				// transform instead, so the spelling must stay exactly as shown.
				pantone292ColorSpace.Colorant = "PANTONE 292 C";
				// Links the space to the function built above; without it the space has no way to
				// turn a tint into alternate-space values on devices that lack this colorant.
				pantone292ColorSpace.TintTransform = pantone292Function;
				// The constructor receives the space only after both of its properties are set, so
				// the returned color carries this colorant name and this function.
				return new PDFPantoneColor(pantone292ColorSpace);
			}
		}

		#endregion PANTONE_292_C

		#region PANTONE_293_C
		/// <summary>
		/// Same construction as PANTONE292; only the name and the four values change.
		/// </summary>
		public static PDFPantoneColor PANTONE293 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone293Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.57, 0, 0.02}; the first entry is 1, the largest value any
				// entry takes in this file.
				pantone293Function.C1 = new double[]{1, 0.57, 0, 0.02};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone293ColorSpace = new PDFSeparationColorSpace();
				pantone293ColorSpace.Colorant = "PANTONE 293 C";
				pantone293ColorSpace.TintTransform = pantone293Function;
				return new PDFPantoneColor(pantone293ColorSpace);
			}
		}

		#endregion PANTONE_293_C

		#region PANTONE_294_C
		/// <summary>
		/// All values in this file lie between 0 and 1, and keeping new entries in that range keeps
		/// them consistent with the rest of the table.
		/// </summary>
		public static PDFPantoneColor PANTONE294 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone294Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.58, 0, 0.21}. Compared with 293, the first three entries
				// match within 0.01 and the fourth rises from 0.02 to 0.21, so this pair differs
				// mainly in the last component.
				pantone294Function.C1 = new double[]{1, 0.58, 0, 0.21};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone294ColorSpace = new PDFSeparationColorSpace();
				pantone294ColorSpace.Colorant = "PANTONE 294 C";
				pantone294ColorSpace.TintTransform = pantone294Function;
				return new PDFPantoneColor(pantone294ColorSpace);
			}
		}
		#endregion PANTONE_294_C

		#region PANTONE_295_C
		public static PDFPantoneColor PANTONE295 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone295Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.57, 0, 0.4}. This continues the 293–294 run: the fourth
				// entry steps 0.02, 0.21, 0.4 while the second stays near 0.57.
				pantone295Function.C1 = new double[]{1, 0.57, 0, 0.4};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone295ColorSpace = new PDFSeparationColorSpace();
				pantone295ColorSpace.Colorant = "PANTONE 295 C";
				pantone295ColorSpace.TintTransform = pantone295Function;
				return new PDFPantoneColor(pantone295ColorSpace);
			}
		}
		#endregion PANTONE_295_C

		#region PANTONE_296_C
		/// <summary>
		/// Last property of the 292–296 run. The next region jumps to 2905, so the file is ordered
		/// by groups of related numbers rather than numerically; the order has no effect because no
		/// getter refers to another.
		/// </summary>
		public static PDFPantoneColor PANTONE296 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone296Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.46, 0, 0.7}, the largest fourth entry in the 292–296 run.
				// The second entry also drops from 0.57 to 0.46, so the step from 295 is not a
				// change in the last component alone.
				pantone296Function.C1 = new double[]{1, 0.46, 0, 0.7};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone296ColorSpace = new PDFSeparationColorSpace();
				pantone296ColorSpace.Colorant = "PANTONE 296 C";
				pantone296ColorSpace.TintTransform = pantone296Function;
				return new PDFPantoneColor(pantone296ColorSpace);
			}
		}

		#endregion PANTONE_296_C

		#region PANTONE_2905_C
		/// <summary>
		/// Starts the 2905–2965 run, listed after 296. Each region stands alone, so adding, moving
		/// or deleting one touches only that property.
		/// </summary>
		public static PDFPantoneColor PANTONE2905 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2905Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.41, 0.02, 0, 0}; with the last two entries at zero, only the
				// first two components are non-zero at full tint.
				pantone2905Function.C1 = new double[]{0.41, 0.02, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2905ColorSpace = new PDFSeparationColorSpace();
				// The property is PANTONE2905 and the colorant is "PANTONE 2905 C". The string is
				// free text, so the compiler would not catch a mismatch between name and colorant.
				pantone2905ColorSpace.Colorant = "PANTONE 2905 C";
				pantone2905ColorSpace.TintTransform = pantone2905Function;
				return new PDFPantoneColor(pantone2905ColorSpace);
			}
		}

		#endregion PANTONE_2905_C

		#region PANTONE_2915_C
		public static PDFPantoneColor PANTONE2915 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2915Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.59, 0.07, 0, 0}, which is 0.18 above 2905 in the first entry
				// and 0.05 above it in the second.
				pantone2915Function.C1 = new double[]{0.59, 0.07, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2915ColorSpace = new PDFSeparationColorSpace();
				pantone2915ColorSpace.Colorant = "PANTONE 2915 C";
				pantone2915ColorSpace.TintTransform = pantone2915Function;
				return new PDFPantoneColor(pantone2915ColorSpace);
			}
		}

		#endregion PANTONE_2915_C

		#region PANTONE_2925_C
		public static PDFPantoneColor PANTONE2925 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2925Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.85, 0.24, 0, 0}; across 2905, 2915 and this color the first
				// entry climbs 0.41, 0.59, 0.85.
				pantone2925Function.C1 = new double[]{0.85, 0.24, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2925ColorSpace = new PDFSeparationColorSpace();
				pantone2925ColorSpace.Colorant = "PANTONE 2925 C";
				pantone2925ColorSpace.TintTransform = pantone2925Function;
				return new PDFPantoneColor(pantone2925ColorSpace);
			}
		}
		#endregion PANTONE_2925_C

		#region PANTONE_2935_C
		public static PDFPantoneColor PANTONE2935 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2935Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.46, 0, 0}. This matches 296 in the first three entries but
				// has a fourth of 0 instead of 0.7, so the two differ only in the last component.
				pantone2935Function.C1 = new double[]{1, 0.46, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2935ColorSpace = new PDFSeparationColorSpace();
				pantone2935ColorSpace.Colorant = "PANTONE 2935 C";
				pantone2935ColorSpace.TintTransform = pantone2935Function;
				return new PDFPantoneColor(pantone2935ColorSpace);
			}
		}

		#endregion PANTONE_2935_C

		#region PANTONE_2945_C
		public static PDFPantoneColor PANTONE2945 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2945Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.45, 0, 0.14}. Against 301's {1, 0.45, 0, 0.18}, only the
				// fourth entry differs, by 0.04.
				pantone2945Function.C1 = new double[]{1, 0.45, 0, 0.14};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2945ColorSpace = new PDFSeparationColorSpace();
				pantone2945ColorSpace.Colorant = "PANTONE 2945 C";
				pantone2945ColorSpace.TintTransform = pantone2945Function;
				return new PDFPantoneColor(pantone2945ColorSpace);
			}
		}

		#endregion PANTONE_2945_C

		#region PANTONE_2955_C
		public static PDFPantoneColor PANTONE2955 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2955Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.45, 0, 0.37}: the same first three entries as 2945, with
				// the fourth rising from 0.14 to 0.37.
				pantone2955Function.C1 = new double[]{1, 0.45, 0, 0.37};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2955ColorSpace = new PDFSeparationColorSpace();
				pantone2955ColorSpace.Colorant = "PANTONE 2955 C";
				pantone2955ColorSpace.TintTransform = pantone2955Function;
				return new PDFPantoneColor(pantone2955ColorSpace);
			}
		}

		#endregion PANTONE_2955_C

		#region PANTONE_2965_C
		public static PDFPantoneColor PANTONE2965 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2965Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.38, 0, 0.64}. This closes the 29x5 run, whose fourth
				// entries go 0, 0, 0, 0, 0.14, 0.37, 0.64.
				pantone2965Function.C1 = new double[]{1, 0.38, 0, 0.64};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2965ColorSpace = new PDFSeparationColorSpace();
				pantone2965ColorSpace.Colorant = "PANTONE 2965 C";
				pantone2965ColorSpace.TintTransform = pantone2965Function;
				return new PDFPantoneColor(pantone2965ColorSpace);
			}
		}

		#endregion PANTONE_2965_C

		#region PANTONE_297_C
		/// <summary>
		/// Restarts at 297 after the 29x5 run; the construction is unchanged.
		/// </summary>
		public static PDFPantoneColor PANTONE297 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone297Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.49, 0.01, 0, 0}. The first entry equals 292's 0.49, while the
				// second is 0.01 instead of 0.11.
				pantone297Function.C1 = new double[]{0.49, 0.01, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone297ColorSpace = new PDFSeparationColorSpace();
				pantone297ColorSpace.Colorant = "PANTONE 297 C";
				pantone297ColorSpace.TintTransform = pantone297Function;
				return new PDFPantoneColor(pantone297ColorSpace);
			}
		}

		#endregion PANTONE_297_C

		#region PANTONE_298_C
		public static PDFPantoneColor PANTONE298 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone298Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.69, 0.07, 0, 0}, which is 0.2 above 297 in the first entry
				// and 0.06 above it in the second.
				pantone298Function.C1 = new double[]{0.69, 0.07, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone298ColorSpace = new PDFSeparationColorSpace();
				pantone298ColorSpace.Colorant = "PANTONE 298 C";
				pantone298ColorSpace.TintTransform = pantone298Function;
				return new PDFPantoneColor(pantone298ColorSpace);
			}
		}

		#endregion PANTONE_298_C

		#region PANTONE_299_C
		public static PDFPantoneColor PANTONE299 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone299Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.85, 0.19, 0, 0}: the same first entry as 2925, with the
				// second 0.05 lower.
				pantone299Function.C1 = new double[]{0.85, 0.19, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone299ColorSpace = new PDFSeparationColorSpace();
				pantone299ColorSpace.Colorant = "PANTONE 299 C";
				pantone299ColorSpace.TintTransform = pantone299Function;
				return new PDFPantoneColor(pantone299ColorSpace);
			}
		}
		#endregion PANTONE_299_C

		#region PANTONE_300_C
		public static PDFPantoneColor PANTONE300 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone300Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.44, 0, 0}, which is 0.02 below 2935 in the second entry
				// and otherwise identical.
				pantone300Function.C1 = new double[]{1, 0.44, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone300ColorSpace = new PDFSeparationColorSpace();
				pantone300ColorSpace.Colorant = "PANTONE 300 C";
				pantone300ColorSpace.TintTransform = pantone300Function;
				return new PDFPantoneColor(pantone300ColorSpace);
			}
		}

		#endregion PANTONE_300_C

		#region PANTONE_301_C
		public static PDFPantoneColor PANTONE301 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone301Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.45, 0, 0.18}, differing from 2945 only in the fourth
				// entry.
				pantone301Function.C1 = new double[]{1, 0.45, 0, 0.18};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone301ColorSpace = new PDFSeparationColorSpace();
				pantone301ColorSpace.Colorant = "PANTONE 301 C";
				pantone301ColorSpace.TintTransform = pantone301Function;
				return new PDFPantoneColor(pantone301ColorSpace);
			}
		}

		#endregion PANTONE_301_C

		#region PANTONE_302_C
		public static PDFPantoneColor PANTONE302 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone302Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.25, 0, 0.5}. The second entry falls well below 301's 0.45
				// while the fourth rises to 0.5, so both components change at once.
				pantone302Function.C1 = new double[]{1, 0.25, 0, 0.5};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone302ColorSpace = new PDFSeparationColorSpace();
				pantone302ColorSpace.Colorant = "PANTONE 302 C";
				pantone302ColorSpace.TintTransform = pantone302Function;
				return new PDFPantoneColor(pantone302ColorSpace);
			}
		}

		#endregion PANTONE_302_C

		#region PANTONE_303_C
		public static PDFPantoneColor PANTONE303 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone303Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.11, 0, 0.74}; 0.74 is the highest fourth entry in this
				// file.
				pantone303Function.C1 = new double[]{1, 0.11, 0, 0.74};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone303ColorSpace = new PDFSeparationColorSpace();
				pantone303ColorSpace.Colorant = "PANTONE 303 C";
				pantone303ColorSpace.TintTransform = pantone303Function;
				return new PDFPantoneColor(pantone303ColorSpace);
			}
		}

		#endregion PANTONE_303_C

		#region PANTONE_2975_C
		/// <summary>
		/// From here on, the second entry is 0 and the third is non-zero, except in 2995, 3005,
		/// 3015, 3025, 307 and 308, which keep the earlier shape of a non-zero second entry and a
		/// zero third.
		/// </summary>
		public static PDFPantoneColor PANTONE2975 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2975Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.3, 0, 0.05, 0}, the first property in the file whose non-zero
				// middle value sits in the third slot.
				pantone2975Function.C1 = new double[]{0.3, 0, 0.05, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2975ColorSpace = new PDFSeparationColorSpace();
				pantone2975ColorSpace.Colorant = "PANTONE 2975 C";
				pantone2975ColorSpace.TintTransform = pantone2975Function;
				return new PDFPantoneColor(pantone2975ColorSpace);
			}
		}
		#endregion PANTONE_2975_C

		#region PANTONE_2985_C
		public static PDFPantoneColor PANTONE2985 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2985Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.59, 0, 0.06, 0}. The first entry equals 2915's 0.59, but the
				// small non-zero value is in the third slot instead of the second.
				pantone2985Function.C1 = new double[]{0.59, 0, 0.06, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2985ColorSpace = new PDFSeparationColorSpace();
				pantone2985ColorSpace.Colorant = "PANTONE 2985 C";
				pantone2985ColorSpace.TintTransform = pantone2985Function;
				return new PDFPantoneColor(pantone2985ColorSpace);
			}
		}

		#endregion PANTONE_2985_C

		#region PANTONE_2995_C
		public static PDFPantoneColor PANTONE2995 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone2995Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.9, 0.11, 0, 0}, back to the earlier shape with the third
				// entry at 0 and the second at 0.11.
				pantone2995Function.C1 = new double[]{0.9, 0.11, 0, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone2995ColorSpace = new PDFSeparationColorSpace();
				pantone2995ColorSpace.Colorant = "PANTONE 2995 C";
				pantone2995ColorSpace.TintTransform = pantone2995Function;
				return new PDFPantoneColor(pantone2995ColorSpace);
			}
		}
		#endregion PANTONE_2995_C

		#region PANTONE_3005_C
		public static PDFPantoneColor PANTONE3005 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3005Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.34, 0, 0.02}; across 3005, 3015 and 3025 the second entry
				// falls 0.34, 0.3, 0.17 while the fourth rises 0.02, 0.2, 0.51.
				pantone3005Function.C1 = new double[]{1, 0.34, 0, 0.02};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3005ColorSpace = new PDFSeparationColorSpace();
				pantone3005ColorSpace.Colorant = "PANTONE 3005 C";
				pantone3005ColorSpace.TintTransform = pantone3005Function;
				return new PDFPantoneColor(pantone3005ColorSpace);
			}
		}
		#endregion PANTONE_3005_C

		#region PANTONE_3015_C
		public static PDFPantoneColor PANTONE3015 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3015Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.3, 0, 0.2}, the middle step of the 3005–3025 run.
				pantone3015Function.C1 = new double[]{1, 0.3, 0, 0.2};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3015ColorSpace = new PDFSeparationColorSpace();
				pantone3015ColorSpace.Colorant = "PANTONE 3015 C";
				pantone3015ColorSpace.TintTransform = pantone3015Function;
				return new PDFPantoneColor(pantone3015ColorSpace);
			}
		}

		#endregion PANTONE_3015_C

		#region PANTONE_3025_C
		public static PDFPantoneColor PANTONE3025 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3025Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.17, 0, 0.51}, the last property of the 3005–3025 run.
				pantone3025Function.C1 = new double[]{1, 0.17, 0, 0.51};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3025ColorSpace = new PDFSeparationColorSpace();
				pantone3025ColorSpace.Colorant = "PANTONE 3025 C";
				pantone3025ColorSpace.TintTransform = pantone3025Function;
				return new PDFPantoneColor(pantone3025ColorSpace);
			}
		}
		#endregion PANTONE_3025_C

		#region PANTONE_3035_C
		public static PDFPantoneColor PANTONE3035 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3035Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.05, 0.72}. This shares its fourth entry, 0.72, with
				// 309; the third entries are 0.05 here and 0.09 there.
				pantone3035Function.C1 = new double[]{1, 0, 0.05, 0.72};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3035ColorSpace = new PDFSeparationColorSpace();
				pantone3035ColorSpace.Colorant = "PANTONE 3035 C";
				pantone3035ColorSpace.TintTransform = pantone3035Function;
				return new PDFPantoneColor(pantone3035ColorSpace);
			}
		}
		#endregion PANTONE_3035_C

		#region PANTONE_304_C
		/// <summary>
		/// Returns to the three-digit numbers after the 29x5 and 30x5 groups; the construction is
		/// the same.
		/// </summary>
		public static PDFPantoneColor PANTONE304 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone304Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.3, 0, 0.08, 0}: the same first entry as 2975, with the third
				// 0.03 higher.
				pantone304Function.C1 = new double[]{0.3, 0, 0.08, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone304ColorSpace = new PDFSeparationColorSpace();
				pantone304ColorSpace.Colorant = "PANTONE 304 C";
				pantone304ColorSpace.TintTransform = pantone304Function;
				return new PDFPantoneColor(pantone304ColorSpace);
			}
		}
		#endregion PANTONE_304_C

		#region PANTONE_305_C
		public static PDFPantoneColor PANTONE305 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone305Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.51, 0, 0.09, 0}, a first entry 0.21 above 304's.
				pantone305Function.C1 = new double[]{0.51, 0, 0.09, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone305ColorSpace = new PDFSeparationColorSpace();
				pantone305ColorSpace.Colorant = "PANTONE 305 C";
				pantone305ColorSpace.TintTransform = pantone305Function;
				return new PDFPantoneColor(pantone305ColorSpace);
			}
		}
		#endregion PANTONE_305_C

		#region PANTONE_306_C
		public static PDFPantoneColor PANTONE306 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone306Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.75, 0, 0.07, 0}. The third entry dips below 305's 0.09 even
				// as the first rises from 0.51 to 0.75.
				pantone306Function.C1 = new double[]{0.75, 0, 0.07, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone306ColorSpace = new PDFSeparationColorSpace();
				pantone306ColorSpace.Colorant = "PANTONE 306 C";
				pantone306ColorSpace.TintTransform = pantone306Function;
				return new PDFPantoneColor(pantone306ColorSpace);
			}
		}
		#endregion PANTONE_306_C

		#region PANTONE_307_C
		public static PDFPantoneColor PANTONE307 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone307Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.16, 0, 0.27}. Like 308, this keeps a non-zero second entry
				// and a zero third, unlike 304–306 and 309 beside it.
				pantone307Function.C1 = new double[]{1, 0.16, 0, 0.27};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone307ColorSpace = new PDFSeparationColorSpace();
				pantone307ColorSpace.Colorant = "PANTONE 307 C";
				pantone307ColorSpace.TintTransform = pantone307Function;
				return new PDFPantoneColor(pantone307ColorSpace);
			}
		}
		#endregion PANTONE_307_C

		#region PANTONE_308_C
		public static PDFPantoneColor PANTONE308 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone308Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0.05, 0, 0.47}; the second entry is small but non-zero, so
				// this still follows the earlier shape.
				pantone308Function.C1 = new double[]{1, 0.05, 0, 0.47};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone308ColorSpace = new PDFSeparationColorSpace();
				pantone308ColorSpace.Colorant = "PANTONE 308 C";
				pantone308ColorSpace.TintTransform = pantone308Function;
				return new PDFPantoneColor(pantone308ColorSpace);
			}
		}
		#endregion PANTONE_308_C

		#region PANTONE_309_C
		public static PDFPantoneColor PANTONE309 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone309Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.09, 0.72}, matching 3035 in every entry except the
				// third.
				pantone309Function.C1 = new double[]{1, 0, 0.09, 0.72};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone309ColorSpace = new PDFSeparationColorSpace();
				pantone309ColorSpace.Colorant = "PANTONE 309 C";
				pantone309ColorSpace.TintTransform = pantone309Function;
				return new PDFPantoneColor(pantone309ColorSpace);
			}
		}
		#endregion PANTONE_309_C

		#region PANTONE_310_C
		public static PDFPantoneColor PANTONE310 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone310Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.43, 0, 0.1, 0}. The first entry matches 3105, whose third
				// entry is 0.12 instead of 0.1.
				pantone310Function.C1 = new double[]{0.43, 0, 0.1, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone310ColorSpace = new PDFSeparationColorSpace();
				pantone310ColorSpace.Colorant = "PANTONE 310 C";
				pantone310ColorSpace.TintTransform = pantone310Function;
				return new PDFPantoneColor(pantone310ColorSpace);
			}
		}
		#endregion PANTONE_310_C

		#region PANTONE_311_C
		public static PDFPantoneColor PANTONE311 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone311Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.63, 0, 0.12, 0}. 3115 shares the first entry but has a third
				// of 0.18.
				pantone311Function.C1 = new double[]{0.63, 0, 0.12, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone311ColorSpace = new PDFSeparationColorSpace();
				pantone311ColorSpace.Colorant = "PANTONE 311 C";
				pantone311ColorSpace.TintTransform = pantone311Function;
				return new PDFPantoneColor(pantone311ColorSpace);
			}
		}
		#endregion PANTONE_311_C

		#region PANTONE_312_C
		public static PDFPantoneColor PANTONE312 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone312Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.96, 0, 0.11, 0}; the first entry stops just short of 1, and
				// the fourth is still 0.
				pantone312Function.C1 = new double[]{0.96, 0, 0.11, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone312ColorSpace = new PDFSeparationColorSpace();
				pantone312ColorSpace.Colorant = "PANTONE 312 C";
				pantone312ColorSpace.TintTransform = pantone312Function;
				return new PDFPantoneColor(pantone312ColorSpace);
			}
		}
		#endregion PANTONE_312_C

		#region PANTONE_313_C
		public static PDFPantoneColor PANTONE313 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone313Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.08, 0.13}. From here to 316 the fourth entry rises
				// 0.13, 0.3, 0.43, 0.68.
				pantone313Function.C1 = new double[]{1, 0, 0.08, 0.13};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone313ColorSpace = new PDFSeparationColorSpace();
				pantone313ColorSpace.Colorant = "PANTONE 313 C";
				pantone313ColorSpace.TintTransform = pantone313Function;
				return new PDFPantoneColor(pantone313ColorSpace);
			}
		}
		#endregion PANTONE_313_C

		#region PANTONE_314_C
		public static PDFPantoneColor PANTONE314 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone314Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.09, 0.3}, differing from 313 by 0.01 in the third entry
				// and 0.17 in the fourth.
				pantone314Function.C1 = new double[]{1, 0, 0.09, 0.3};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone314ColorSpace = new PDFSeparationColorSpace();
				pantone314ColorSpace.Colorant = "PANTONE 314 C";
				pantone314ColorSpace.TintTransform = pantone314Function;
				return new PDFPantoneColor(pantone314ColorSpace);
			}
		}
		#endregion PANTONE_314_C

		#region PANTONE_315_C
		public static PDFPantoneColor PANTONE315 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone315Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.12, 0.43}.
				pantone315Function.C1 = new double[]{1, 0, 0.12, 0.43};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone315ColorSpace = new PDFSeparationColorSpace();
				pantone315ColorSpace.Colorant = "PANTONE 315 C";
				pantone315ColorSpace.TintTransform = pantone315Function;
				return new PDFPantoneColor(pantone315ColorSpace);
			}
		}
		#endregion PANTONE_315_C

		#region PANTONE_316_C
		public static PDFPantoneColor PANTONE316 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone316Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.27, 0.68}; the third entry more than doubles from 315's
				// 0.12.
				pantone316Function.C1 = new double[]{1, 0, 0.27, 0.68};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone316ColorSpace = new PDFSeparationColorSpace();
				pantone316ColorSpace.Colorant = "PANTONE 316 C";
				pantone316ColorSpace.TintTransform = pantone316Function;
				return new PDFPantoneColor(pantone316ColorSpace);
			}
		}
		#endregion PANTONE_316_C

		#region PANTONE_3105_C
		/// <summary>
		/// Starts the 31x5 run after 316. Like the 29x5 and 30x5 runs, it is placed by group rather
		/// than in numeric order.
		/// </summary>
		public static PDFPantoneColor PANTONE3105 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3105Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.43, 0, 0.12, 0}. Across 3105, 3115 and 3125 the first entry
				// goes 0.43, 0.63, 0.83 and the third goes 0.12, 0.18, 0.21.
				pantone3105Function.C1 = new double[]{0.43, 0, 0.12, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3105ColorSpace = new PDFSeparationColorSpace();
				pantone3105ColorSpace.Colorant = "PANTONE 3105 C";
				pantone3105ColorSpace.TintTransform = pantone3105Function;
				return new PDFPantoneColor(pantone3105ColorSpace);
			}
		}
		#endregion PANTONE_3105_C

		#region PANTONE_3115_C
		public static PDFPantoneColor PANTONE3115 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3115Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.63, 0, 0.18, 0}, the middle step of the 3105–3125 run.
				pantone3115Function.C1 = new double[]{0.63, 0, 0.18, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3115ColorSpace = new PDFSeparationColorSpace();
				pantone3115ColorSpace.Colorant = "PANTONE 3115 C";
				pantone3115ColorSpace.TintTransform = pantone3115Function;
				return new PDFPantoneColor(pantone3115ColorSpace);
			}
		}
		#endregion PANTONE_3115_C

		#region PANTONE_3125_C
		public static PDFPantoneColor PANTONE3125 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3125Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.83, 0, 0.21, 0}; the fourth entry is still 0.
				pantone3125Function.C1 = new double[]{0.83, 0, 0.21, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3125ColorSpace = new PDFSeparationColorSpace();
				pantone3125ColorSpace.Colorant = "PANTONE 3125 C";
				pantone3125ColorSpace.TintTransform = pantone3125Function;
				return new PDFPantoneColor(pantone3125ColorSpace);
			}
		}
		#endregion PANTONE_3125_C

		#region PANTONE_3135_C
		public static PDFPantoneColor PANTONE3135 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3135Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.16, 0.09}. From here to 3165 the first entry stays at 1
				// while the third goes 0.16, 0.19, 0.24, 0.28 and the fourth goes 0.09, 0.23,
				// 0.38, 0.65.
				pantone3135Function.C1 = new double[]{1, 0, 0.16, 0.09};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3135ColorSpace = new PDFSeparationColorSpace();
				pantone3135ColorSpace.Colorant = "PANTONE 3135 C";
				pantone3135ColorSpace.TintTransform = pantone3135Function;
				return new PDFPantoneColor(pantone3135ColorSpace);
			}
		}
		#endregion PANTONE_3135_C

		#region PANTONE_3145_C
		public static PDFPantoneColor PANTONE3145 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3145Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.19, 0.23}.
				pantone3145Function.C1 = new double[]{1, 0, 0.19, 0.23};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3145ColorSpace = new PDFSeparationColorSpace();
				pantone3145ColorSpace.Colorant = "PANTONE 3145 C";
				pantone3145ColorSpace.TintTransform = pantone3145Function;
				return new PDFPantoneColor(pantone3145ColorSpace);
			}
		}
		#endregion PANTONE_3145_C

		#region PANTONE_3155_C
		public static PDFPantoneColor PANTONE3155 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3155Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.24, 0.38}.
				pantone3155Function.C1 = new double[]{1, 0, 0.24, 0.38};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3155ColorSpace = new PDFSeparationColorSpace();
				pantone3155ColorSpace.Colorant = "PANTONE 3155 C";
				pantone3155ColorSpace.TintTransform = pantone3155Function;
				return new PDFPantoneColor(pantone3155ColorSpace);
			}
		}
		#endregion PANTONE_3155_C

		#region PANTONE_3165_C
		public static PDFPantoneColor PANTONE3165 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone3165Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.28, 0.65}, the last property of the 31x5 run.
				pantone3165Function.C1 = new double[]{1, 0, 0.28, 0.65};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone3165ColorSpace = new PDFSeparationColorSpace();
				pantone3165ColorSpace.Colorant = "PANTONE 3165 C";
				pantone3165ColorSpace.TintTransform = pantone3165Function;
				return new PDFPantoneColor(pantone3165ColorSpace);
			}
		}
		#endregion PANTONE_3165_C

		#region PANTONE_317_C
		/// <summary>
		/// Returns to the three-digit numbers; nothing from the 31x5 regions is reused here.
		/// </summary>
		public static PDFPantoneColor PANTONE317 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone317Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.18, 0, 0.08, 0}; 0.18 is the smallest first entry in this
				// file.
				pantone317Function.C1 = new double[]{0.18, 0, 0.08, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone317ColorSpace = new PDFSeparationColorSpace();
				pantone317ColorSpace.Colorant = "PANTONE 317 C";
				pantone317ColorSpace.TintTransform = pantone317Function;
				return new PDFPantoneColor(pantone317ColorSpace);
			}
		}
		#endregion PANTONE_317_C

		#region PANTONE_318_C
		public static PDFPantoneColor PANTONE318 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone318Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.38, 0, 0.15, 0}. Across 317, 318 and 319 the first entry goes
				// 0.18, 0.38, 0.52 and the third goes 0.08, 0.15, 0.19.
				pantone318Function.C1 = new double[]{0.38, 0, 0.15, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone318ColorSpace = new PDFSeparationColorSpace();
				pantone318ColorSpace.Colorant = "PANTONE 318 C";
				pantone318ColorSpace.TintTransform = pantone318Function;
				return new PDFPantoneColor(pantone318ColorSpace);
			}
		}
		#endregion PANTONE_318_C

		#region PANTONE_319_C
		public static PDFPantoneColor PANTONE319 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone319Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.52, 0, 0.19, 0}.
				pantone319Function.C1 = new double[]{0.52, 0, 0.19, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone319ColorSpace = new PDFSeparationColorSpace();
				pantone319ColorSpace.Colorant = "PANTONE 319 C";
				pantone319ColorSpace.TintTransform = pantone319Function;
				return new PDFPantoneColor(pantone319ColorSpace);
			}
		}
		#endregion PANTONE_319_C

		#region PANTONE_320_C
		public static PDFPantoneColor PANTONE320 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone320Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.31, 0.07}. From here to 323 the third entry goes 0.31,
				// 0.31, 0.33, 0.38 and the fourth goes 0.07, 0.23, 0.35, 0.47.
				pantone320Function.C1 = new double[]{1, 0, 0.31, 0.07};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone320ColorSpace = new PDFSeparationColorSpace();
				pantone320ColorSpace.Colorant = "PANTONE 320 C";
				pantone320ColorSpace.TintTransform = pantone320Function;
				return new PDFPantoneColor(pantone320ColorSpace);
			}
		}
		#endregion PANTONE_320_C

		#region PANTONE_321_C
		public static PDFPantoneColor PANTONE321 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone321Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.31, 0.23}; this differs from 320 only in the fourth
				// entry.
				pantone321Function.C1 = new double[]{1, 0, 0.31, 0.23};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone321ColorSpace = new PDFSeparationColorSpace();
				pantone321ColorSpace.Colorant = "PANTONE 321 C";
				pantone321ColorSpace.TintTransform = pantone321Function;
				return new PDFPantoneColor(pantone321ColorSpace);
			}
		}
		#endregion PANTONE_321_C

		#region PANTONE_322_C
		public static PDFPantoneColor PANTONE322 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone322Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.33, 0.35}.
				pantone322Function.C1 = new double[]{1, 0, 0.33, 0.35};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone322ColorSpace = new PDFSeparationColorSpace();
				pantone322ColorSpace.Colorant = "PANTONE 322 C";
				pantone322ColorSpace.TintTransform = pantone322Function;
				return new PDFPantoneColor(pantone322ColorSpace);
			}
		}
		#endregion PANTONE_322_C

		#region PANTONE_323_C
		public static PDFPantoneColor PANTONE323 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone323Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.38, 0.47}.
				pantone323Function.C1 = new double[]{1, 0, 0.38, 0.47};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone323ColorSpace = new PDFSeparationColorSpace();
				pantone323ColorSpace.Colorant = "PANTONE 323 C";
				pantone323ColorSpace.TintTransform = pantone323Function;
				return new PDFPantoneColor(pantone323ColorSpace);
			}
		}
		#endregion PANTONE_323_C

		#region PANTONE_324_C
		public static PDFPantoneColor PANTONE324 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone324Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.28, 0, 0.12, 0}. Across 324, 325 and 326 the first entry goes
				// 0.28, 0.56, 0.87 and the third goes 0.12, 0.26, 0.38.
				pantone324Function.C1 = new double[]{0.28, 0, 0.12, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone324ColorSpace = new PDFSeparationColorSpace();
				pantone324ColorSpace.Colorant = "PANTONE 324 C";
				pantone324ColorSpace.TintTransform = pantone324Function;
				return new PDFPantoneColor(pantone324ColorSpace);
			}
		}
		#endregion PANTONE_324_C

		#region PANTONE_325_C
		public static PDFPantoneColor PANTONE325 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone325Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.56, 0, 0.26, 0}.
				pantone325Function.C1 = new double[]{0.56, 0, 0.26, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone325ColorSpace = new PDFSeparationColorSpace();
				pantone325ColorSpace.Colorant = "PANTONE 325 C";
				pantone325ColorSpace.TintTransform = pantone325Function;
				return new PDFPantoneColor(pantone325ColorSpace);
			}
		}
		#endregion PANTONE_325_C

		#region PANTONE_326_C
		public static PDFPantoneColor PANTONE326 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone326Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {0.87, 0, 0.38, 0}; the fourth entry is still 0.
				pantone326Function.C1 = new double[]{0.87, 0, 0.38, 0};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone326ColorSpace = new PDFSeparationColorSpace();
				pantone326ColorSpace.Colorant = "PANTONE 326 C";
				pantone326ColorSpace.TintTransform = pantone326Function;
				return new PDFPantoneColor(pantone326ColorSpace);
			}
		}
		#endregion PANTONE_326_C

		#region PANTONE_327_C
		public static PDFPantoneColor PANTONE327 
		{
			get
			{
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function pantone327Function = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Full tint gives {1, 0, 0.44, 0.17}; 0.44 is the largest third entry in this
				// file.
				pantone327Function.C1 = new double[]{1, 0, 0.44, 0.17};
				GARSALIX.Components.PDF4NET.Graphics.ColorSpaces.PDFSeparationColorSpace pantone327ColorSpace = new PDFSeparationColorSpace();
				// The colorant string follows the same "PANTONE <number> C" pattern as every other
				// property here; keep that exact form when adding colors, since devices match the
				// separation name as written.
				pantone327ColorSpace.Colorant = "PANTONE 327 C";
				pantone327ColorSpace.TintTransform = pantone327Function;
				return new PDFPantoneColor(pantone327ColorSpace);
			}
		}
		#endregion PANTONE_327_C
		#endregion PDFPantoneColor
	}
}
