/*
 * Provides a fixed set of named spot colors as static properties, and each getter builds a
 * brand-new color every time it is read. Each getter creates a Type 2 (exponential) tint function
 * and fills its C1 array with four output components. It then puts that function and a colorant
 * name into a new separation color space and wraps the space in a PDFPantoneColor. Under the PDF
 * Type 2 definition y = C0 + x^N × (C1 − C0), a tint of 1.0 yields exactly C1, so each array is
 * the full-strength fallback appearance of its ink. The getters share no state, and each one
 * builds the function, then the space, then the wrapper.
 */
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	/// <summary>
	/// Represents a pantone color.
	/// </summary>
	public partial class PDFPantoneColor : PDFSeparationColor
	{
		/// <summary>
		/// Represents Pantone 5493 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5493
		{
			// Every read allocates a new function, space and color, so a caller that changes the
			// returned object does not affect the next read of this property.
			get
			{
				// Every getter here passes true to this constructor unchanged. C0 and the exponent
				// N are not assigned anywhere in this file, so they keep whatever values the
				// function has after construction.
				PDFType2Function fun = new PDFType2Function(true);
				// The float literals widen to double, so each stored value has float precision.
				// For example, 0.43f is stored as roughly 0.4300000072, not exactly 0.43. All
				// values in this file lie between 0 and 1 inclusive.
				fun.C1 = new double [] { 0.430000f, 0.000000f, 0.140000f, 0.210000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				// In the PDF Separation model this text is the ink's name, so it must match,
				// character for character, the colorant name that an output device or workflow
				// looks for, including spaces and the trailing C.
				cs.Colorant = "PANTONE 5493 C";
				cs.TintTransform = fun;
				// At tint 1.0 the output is exactly C1, here 0.43, 0, 0.14, 0.21, whatever C0 and
				// N are, because 1 raised to any power is 1.
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5503 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5503
		{
			// Same recipe as above with smaller first and third components. If C0 were all zeros
			// and N were 1, a tint of 0.5 would give 0.145, 0, 0.05, 0.07.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Compared with 5493, every nonzero component is lower here, so the full-tint
				// fallback is lighter in each channel.
				fun.C1 = new double [] { 0.290000f, 0.000000f, 0.100000f, 0.140000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5503 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5513 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5513
		{
			// Builds another independent instance. Holding the result does not cache anything, and
			// a later read rebuilds from these constants.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// The first component keeps falling along this run: 0.43, 0.29, 0.18 and then 0.11
				// for 5523.
				fun.C1 = new double [] { 0.180000f, 0.000000f, 0.070000f, 0.050000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5513 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5523 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5523
		{
			// Lightest entry of the 5493–5523 run. Its full-tint values are 0.11, 0, 0.05, 0.03.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.110000f, 0.000000f, 0.050000f, 0.030000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				// The colorant name and the C1 array are paired only by sitting in the same
				// getter. Changing one without the other leaves the name and its fallback out of
				// step.
				cs.Colorant = "PANTONE 5523 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5467 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5467
		{
			// First component at the top of the 0 to 1 range and fourth at 0.94. At tint 1.0 those
			// are the outputs unchanged.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// With the Type 2 formula, a tint of 0 yields C0 instead, so the visible strength
				// depends on how far the tint sits between 0 and 1.
				fun.C1 = new double [] { 1.000000f, 0.000000f, 0.330000f, 0.940000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5467 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5477 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5477
		{
			// Starts the 5477–5527 run, whose first and fourth components both shrink from one
			// getter to the next.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Fourth component 0.73 here, falling to 0.54, 0.36, 0.27, 0.17 and 0.11 over the
				// next five getters.
				fun.C1 = new double [] { 0.550000f, 0.000000f, 0.270000f, 0.730000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5477 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5487 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5487
		{
			// Builds a fresh separation space each time, so two reads yield two space objects that
			// hold equal values.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// If N were 1 and C0 zeros, a 0.2 tint would give 0.07, 0, 0.032, 0.108.
				fun.C1 = new double [] { 0.350000f, 0.000000f, 0.160000f, 0.540000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5487 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5497 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5497
		{
			// Same construction order as every other getter: function, then space, then wrapper.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// The third component stays small in this run, between 0.27 and 0.04.
				fun.C1 = new double [] { 0.170000f, 0.000000f, 0.090000f, 0.360000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5497 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5507 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5507
		{
			// Full-tint output is 0.10, 0, 0.06, 0.27.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.100000f, 0.000000f, 0.060000f, 0.270000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5507 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5517 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5517
		{
			// A new PDFType2Function is created per read, so tint functions are never shared
			// between returned colors.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Values 0.08, 0, 0.05, 0.17 become the output at tint 1.0 unchanged.
				fun.C1 = new double [] { 0.080000f, 0.000000f, 0.050000f, 0.170000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5517 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5527 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5527
		{
			// Last entry of the 5477–5527 run. Its full-tint output is 0.06, 0, 0.04, 0.11.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.060000f, 0.000000f, 0.040000f, 0.110000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5527 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 553 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE553
		{
			// Begins the 553–559 run. Its first and third components sit close together, at 0.59
			// and 0.53.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Every C1 array in this file has zero as its second component, including this
				// one.
				fun.C1 = new double [] { 0.590000f, 0.000000f, 0.530000f, 0.800000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 553 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 554 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE554
		{
			// Full tint gives 0.78, 0, 0.63, 0.67. The first component is the highest in the
			// 553–559 run.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.780000f, 0.000000f, 0.630000f, 0.670000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 554 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 555 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE555
		{
			// A fresh instance again. Equality between two reads depends on how PDFPantoneColor
			// compares objects, not on anything in this getter.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// With C0 zeros and N of 1, a 0.5 tint would give 0.375, 0, 0.30, 0.275.
				fun.C1 = new double [] { 0.750000f, 0.000000f, 0.600000f, 0.550000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 555 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 556 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE556
		{
			// Full-tint output is 0.42, 0, 0.33, 0.27.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.420000f, 0.000000f, 0.330000f, 0.270000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 556 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 557 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE557
		{
			// The same array layout holds here: four entries, one per output component of the tint
			// function.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.300000f, 0.000000f, 0.200000f, 0.150000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 557 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 558 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE558
		{
			// Full tint gives 0.19, 0, 0.14, 0.09.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.190000f, 0.000000f, 0.140000f, 0.090000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 558 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 559 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE559
		{
			// Lightest of the 553–559 run. At tint 1.0 it outputs 0.14, 0, 0.10, 0.06.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.140000f, 0.000000f, 0.100000f, 0.060000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 559 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5535 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5535
		{
			// Starts the 5535–5595 run. Its fourth component is high at 0.82, falling to 0.07 by
			// 5595.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.66, 0, 0.57, 0.82.
				fun.C1 = new double [] { 0.660000f, 0.000000f, 0.570000f, 0.820000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5535 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5545 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5545
		{
			// Each getter is self-contained. Editing one property's numbers changes only that
			// color.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.59, 0, 0.50, 0.52.
				fun.C1 = new double [] { 0.590000f, 0.000000f, 0.500000f, 0.520000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5545 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5555 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5555
		{
			// Built the same way as the rest, with its own name string and array.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// If C0 were zeros and N 1, a 0.4 tint would give 0.172, 0, 0.136, 0.152.
				fun.C1 = new double [] { 0.430000f, 0.000000f, 0.340000f, 0.380000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5555 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5565 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5565
		{
			// Full-tint output is 0.30, 0, 0.24, 0.26.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.300000f, 0.000000f, 0.240000f, 0.260000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5565 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5575 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5575
		{
			// New objects per read again. Storing the result in a field avoids rebuilding it on
			// every use.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.20, 0, 0.16, 0.17.
				fun.C1 = new double [] { 0.200000f, 0.000000f, 0.160000f, 0.170000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5575 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5585 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5585
		{
			// At tint 1.0 the output is 0.12, 0, 0.11, 0.10.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.120000f, 0.000000f, 0.110000f, 0.100000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5585 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5595 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5595
		{
			// Last of the 5535–5595 run, with every component at or below 0.08.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Here the third component, 0.08, exceeds the first, 0.07, unlike most entries in
				// this run.
				fun.C1 = new double [] { 0.070000f, 0.000000f, 0.080000f, 0.070000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5595 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 560 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE560
		{
			// Starts the 560–566 run. Its full-tint output is 0.80, 0, 0.63, 0.75.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.800000f, 0.000000f, 0.630000f, 0.750000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 560 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 561 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE561
		{
			// The first component is 0.85 for both 561 and 562. Only the third and fourth
			// components tell them apart.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.85, 0, 0.54, 0.52.
				fun.C1 = new double [] { 0.850000f, 0.000000f, 0.540000f, 0.520000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 561 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 562 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE562
		{
			// Built exactly as 561, differing only in the name and the last two components.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.85, 0, 0.50, 0.31.
				fun.C1 = new double [] { 0.850000f, 0.000000f, 0.500000f, 0.310000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 562 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 563 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE563
		{
			// Full tint gives 0.52, 0, 0.32, 0.01, so the fourth component is nearly zero.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.520000f, 0.000000f, 0.320000f, 0.010000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 563 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 564 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE564
		{
			// The fourth component is exactly zero here and in 565 and 566, so it contributes
			// nothing at any tint if C0's fourth entry is also zero.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.37, 0, 0.20, 0.
				fun.C1 = new double [] { 0.370000f, 0.000000f, 0.200000f, 0.000000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 564 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 565 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE565
		{
			// With C0 zeros and N 1, a 0.5 tint would give 0.115, 0, 0.065, 0.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.230000f, 0.000000f, 0.130000f, 0.000000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 565 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 566 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE566
		{
			// Lightest of the 560–566 run. At tint 1.0 it outputs 0.14, 0, 0.10, 0.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.140000f, 0.000000f, 0.100000f, 0.000000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 566 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5605 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5605
		{
			// Starts the 5605–5665 run. Its fourth component, 0.94, is the largest in that run.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.65, 0, 0.56, 0.94.
				fun.C1 = new double [] { 0.650000f, 0.000000f, 0.560000f, 0.940000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5605 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5615 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5615
		{
			// A fresh function, space and color are returned, as in every getter.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.49, 0, 0.44, 0.64.
				fun.C1 = new double [] { 0.490000f, 0.000000f, 0.440000f, 0.640000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5615 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5625 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5625
		{
			// From this entry on within the run, the third component exceeds the first.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.28, 0, 0.29, 0.48.
				fun.C1 = new double [] { 0.280000f, 0.000000f, 0.290000f, 0.480000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5625 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5635 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5635
		{
			// With C0 zeros and N 1, a 0.5 tint would give 0.065, 0, 0.09, 0.165.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.13, 0, 0.18, 0.33.
				fun.C1 = new double [] { 0.130000f, 0.000000f, 0.180000f, 0.330000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5635 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5645 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5645
		{
			// The name and array stay paired only inside this getter.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.07, 0, 0.11, 0.23.
				fun.C1 = new double [] { 0.070000f, 0.000000f, 0.110000f, 0.230000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5645 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5655 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5655
		{
			// At tint 1.0 the output is 0.06, 0, 0.09, 0.16.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.060000f, 0.000000f, 0.090000f, 0.160000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5655 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5665 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5665
		{
			// Last of the 5605–5665 run, with the smallest values in it.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.05, 0, 0.07, 0.10.
				fun.C1 = new double [] { 0.050000f, 0.000000f, 0.070000f, 0.100000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5665 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 567 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE567
		{
			// Starts the 567–573 run. Its full-tint output is 0.82, 0, 0.64, 0.70.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.820000f, 0.000000f, 0.640000f, 0.700000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 567 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 568 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE568
		{
			// Same recipe with a lower fourth component than 567.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.88, 0, 0.57, 0.36.
				fun.C1 = new double [] { 0.880000f, 0.000000f, 0.570000f, 0.360000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 568 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 569 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE569
		{
			// The first component, 0.98, is the highest in the 567–573 run.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.98, 0, 0.57, 0.17.
				fun.C1 = new double [] { 0.980000f, 0.000000f, 0.570000f, 0.170000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 569 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 570 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE570
		{
			// Like 564–566, this entry and the next two have zero as their fourth component.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// With C0 zeros and N 1, a 0.5 tint would give 0.24, 0, 0.145, 0.
				fun.C1 = new double [] { 0.480000f, 0.000000f, 0.290000f, 0.000000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 570 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 571 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE571
		{
			// Full tint gives 0.32, 0, 0.19, 0.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.320000f, 0.000000f, 0.190000f, 0.000000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 571 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 572 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE572
		{
			// Each read rebuilds the color rather than returning a shared one.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.23, 0, 0.14, 0.
				fun.C1 = new double [] { 0.230000f, 0.000000f, 0.140000f, 0.000000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 572 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 573 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE573
		{
			// Full tint gives 0.14, 0, 0.09, 0, the same first and fourth values as 566.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.140000f, 0.000000f, 0.090000f, 0.000000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 573 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 574 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE574
		{
			// Starts the 574–580 run, where the third component exceeds the first.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.34, 0, 0.81, 0.71.
				fun.C1 = new double [] { 0.340000f, 0.000000f, 0.810000f, 0.710000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 574 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 575 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE575
		{
			// The third component reaches the top of the range at 1.0.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.48, 0, 1.0, 0.53. With C0 zeros and N 1, a 0.5 tint
				// would give 0.24, 0, 0.5, 0.265.
				fun.C1 = new double [] { 0.480000f, 0.000000f, 1.000000f, 0.530000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 575 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 576 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE576
		{
			// Also has 1.0 in its third position. It differs from 575 in the first and fourth
			// components.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.49, 0, 1.0, 0.39.
				fun.C1 = new double [] { 0.490000f, 0.000000f, 1.000000f, 0.390000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 576 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 577 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE577
		{
			// At tint 1.0 the output is 0.24, 0, 0.46, 0.10.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.240000f, 0.000000f, 0.460000f, 0.100000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 577 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 578 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE578
		{
			// Same construction as the rest, with its own name and array.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.20, 0, 0.40, 0.06.
				fun.C1 = new double [] { 0.200000f, 0.000000f, 0.400000f, 0.060000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 578 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 579 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE579
		{
			// At tint 1.0 the output is 0.17, 0, 0.34, 0.03.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.170000f, 0.000000f, 0.340000f, 0.030000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 579 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 580 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE580
		{
			// Last of the 574–580 run. Its full-tint output is 0.12, 0, 0.26, 0.02.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.120000f, 0.000000f, 0.260000f, 0.020000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 580 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5743 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5743
		{
			// Starts the 5743–5803 run, with high third and fourth components.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.33, 0, 0.85, 0.82.
				fun.C1 = new double [] { 0.330000f, 0.000000f, 0.850000f, 0.820000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5743 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5753 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5753
		{
			// New objects on each read, as everywhere in this file.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// At tint 1.0 the output is 0.25, 0, 0.81, 0.67.
				fun.C1 = new double [] { 0.250000f, 0.000000f, 0.810000f, 0.670000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5753 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5763 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5763
		{
			// With C0 zeros and N 1, a 0.5 tint would give 0.08, 0, 0.37, 0.285.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.16, 0, 0.74, 0.57.
				fun.C1 = new double [] { 0.160000f, 0.000000f, 0.740000f, 0.570000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5763 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5773 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5773
		{
			// At tint 1.0 the output is 0.09, 0, 0.43, 0.38.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.090000f, 0.000000f, 0.430000f, 0.380000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5773 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5783 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5783
		{
			// Full tint gives 0.06, 0, 0.28, 0.27.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.060000f, 0.000000f, 0.280000f, 0.270000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5783 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5793 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5793
		{
			// At tint 1.0 the output is 0.04, 0, 0.21, 0.18.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				fun.C1 = new double [] { 0.040000f, 0.000000f, 0.210000f, 0.180000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5793 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
		/// <summary>
		/// Represents Pantone 5803 C color.
		/// </summary>
		public static PDFPantoneColor PANTONE5803
		{
			// Final property of this part of the class. It is built exactly like the others.
			get
			{
				PDFType2Function fun = new PDFType2Function(true);
				// Full tint gives 0.02, 0, 0.12, 0.11, the lightest values in the 5743–5803 run.
				fun.C1 = new double [] { 0.020000f, 0.000000f, 0.120000f, 0.110000f };
				PDFSeparationColorSpace cs = new PDFSeparationColorSpace();
				cs.Colorant = "PANTONE 5803 C";
				cs.TintTransform = fun;
				return new PDFPantoneColor(cs);
			}
		}
					
	}
}
