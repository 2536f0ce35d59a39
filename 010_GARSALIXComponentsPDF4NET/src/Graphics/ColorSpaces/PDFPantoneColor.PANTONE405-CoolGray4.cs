/*
 * Builds named spot colours for PDF output. Each static property creates a Type 2 (exponential
 * interpolation) function whose C1 array gives the colour's four output components at full tint.
 * It then sets that function as the tint transform of a new PDFSeparationColorSpace whose Colorant
 * is the ink name, and returns a PDFPantoneColor built over that space. This part of the partial
 * class covers PANTONE 405 to 447, Warm Gray 1 to 11 and Cool Gray 1 to 4: 58 getters that follow
 * the same steps and share no state. Nothing is cached, so every read allocates new objects.
 */
namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces {
	public partial class PDFPantoneColor : PDFSeparationColor {
	
		/// <summary>
		/// PANTONE 405 C. Every read returns a new instance, so two reads are never the same object
		/// and comparing them by reference gives false. Store the result if one shared instance is
		/// wanted. Like every getter below, it takes no arguments and has no failure path of its
		/// own.
		/// </summary>
		public static PDFPantoneColor PANTONE405 {
			get {
				// The function maps the single tint input to the colour's output components. Every
				// getter in this part passes the same true argument, so all 58 functions are
				// constructed alike.
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				// Under the PDF Type 2 definition the output is C0 + t^N·(C1 − C0), so at tint t =
				// 1 the result is exactly C1 whatever the exponent. Full-strength 405 therefore
				// maps to {0, 0.1, 0.33, 0.72}. The long decimals are single-precision values
				// widened to double: 0.10000000149011612 is 0.1f and 0.33000001311302185 is 0.33f.
				// A new value typed as a plain double literal will be a slightly different number.
				// Every component in this part lies between 0 and 1.
				c.C1 = new double[] {0d, (double)0.10000000149011612d, (double)0.33000001311302185d, (double)0.7200000286102295d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				// The colorant string is the ink name written into the Separation space. PDF
				// consumers treat Separation spaces with the same name as the same ink, so the
				// spelling, spacing and trailing " C" must stay identical wherever this ink is
				// used.
				cc.Colorant = "PANTONE 405 C";
				// The PDF rules for Separation spaces require the tint transform to return as many
				// values as the alternate space has components. Every C1 array in this part has
				// exactly four entries, and a new entry must keep that length.
				cc.TintTransform = c;
				// The space gets both its name and its transform before it is passed to the
				// PDFPantoneColor constructor. The returned colour is the only object the caller
				// receives; the function and the space are reachable only through it.
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// PANTONE 406 C begins a run through 411 in which each higher number has larger second,
		/// third and fourth components. The fourth component grows 0.16, 0.26, 0.34, 0.45, 0.56,
		/// 0.72 across those six getters.
		/// </summary>
		public static PDFPantoneColor PANTONE406 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.05000000074505806d, (double)0.05999999865889549d, (double)0.1599999964237213d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 406 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE407 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.07999999821186066d, (double)0.09000000357627869d, (double)0.25999999046325684d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 407 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE408 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.10000000149011612d, (double)0.10999999940395355d, (double)0.3400000035762787d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 408 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE409 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.12999999523162842d, (double)0.15000000596046448d, (double)0.44999998807907104d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 409 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE410 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.18000000715255737d, (double)0.20999999344348907d, (double)0.5600000023841858d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 410 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE411 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.27000001072883606d, (double)0.36000001430511475d, (double)0.7200000286102295d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 411 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// PANTONE 412 C has the largest second, third and fourth values of the 405 to 412 group:
		/// {0, 0.3, 0.66, 0.98}. Its fourth component sits just under the upper bound of 1.
		/// </summary>
		public static PDFPantoneColor PANTONE412 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.30000001192092896d, (double)0.6600000262260437d, (double)0.9800000190734863d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 412 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// From 413 to 416 the first two components are zero and only the third and fourth grow,
		/// from 0.09 and 0.2 up to 0.16 and 0.5. For example, a full-tint evaluation of 414 yields
		/// {0, 0, 0.1, 0.3}.
		/// </summary>
		public static PDFPantoneColor PANTONE413 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, (double)0.09000000357627869d, (double)0.20000000298023224d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 413 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE414 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, (double)0.10000000149011612d, (double)0.30000001192092896d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 414 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE415 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, (double)0.11999999731779099d, (double)0.4099999964237213d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 415 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// The 0.5d here appears without a long tail because 0.5 is exact in single precision, so
		/// widening it to double changes nothing. The same holds for 0.25 and 0.75 elsewhere in
		/// this part.
		/// </summary>
		public static PDFPantoneColor PANTONE416 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, (double)0.1599999964237213d, (double)0.5d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 416 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 417 and 418 add a small first component (0.01, then 0.03) while the second stays at
		/// zero. Their third and fourth components keep rising from where 416 left off.
		/// </summary>
		public static PDFPantoneColor PANTONE417 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.009999999776482582d, 0d, (double)0.25d, (double)0.6499999761581421d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 417 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE418 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.029999999329447746d, 0d, (double)0.3100000023841858d, (double)0.75d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 418 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 419 is the only entry in this part whose fourth component is exactly 1, the top of the
		/// range. It is written as the literal 1d rather than as a widened single-precision value.
		/// </summary>
		public static PDFPantoneColor PANTONE419 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.28999999165534973d, 0d, (double)0.36000001430511475d, 1d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 419 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 420 through 426 set only the fourth component, rising 0.15, 0.26, 0.33, 0.44, 0.61,
		/// 0.77, 0.99. At full tint each of them maps to {0, 0, 0, k}, with k taken from that list
		/// in order.
		/// </summary>
		public static PDFPantoneColor PANTONE420 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.15000000596046448d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 420 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE421 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.25999999046325684d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 421 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE422 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.33000001311302185d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 422 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE423 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.4399999976158142d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 423 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE424 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.6100000143051147d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 424 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE425 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.7699999809265137d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 425 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE426 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.9900000095367432d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 426 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 427 drops back to a low fourth value of 0.11. From 428 to 430 a growing first component
		/// (0.02, 0.03, 0.05) is added alongside a rising fourth (0.18, 0.32, 0.45).
		/// </summary>
		public static PDFPantoneColor PANTONE427 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.10999999940395355d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 427 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE428 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.019999999552965164d, 0d, 0d, (double)0.18000000715255737d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 428 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE429 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.029999999329447746d, 0d, 0d, (double)0.3199999928474426d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 429 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE430 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.05000000074505806d, 0d, 0d, (double)0.44999998807907104d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 430 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 431 to 433 write their zero third component as (double)0d; the cast produces the same
		/// value as 0d elsewhere. Their second component stays small (0.01 to 0.03), while the
		/// first and fourth rise together up to 0.33 and 0.95.
		/// </summary>
		public static PDFPantoneColor PANTONE431 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.10999999940395355d, (double)0.009999999776482582d, (double)0d, (double)0.6399999856948853d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 431 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE432 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.23000000417232513d, (double)0.019999999552965164d, (double)0d, (double)0.7699999809265137d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 432 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE433 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.33000001311302185d, (double)0.029999999329447746d, (double)0d, (double)0.949999988079071d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 433 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 434 to 437 are the only entries in this part whose fourth component is zero. Their first
		/// three components stay close to one another, rising from about 0.07–0.10 to 0.45–0.49.
		/// </summary>
		public static PDFPantoneColor PANTONE434 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.07000000029802322d, (double)0.09000000357627869d, (double)0.10000000149011612d, 0d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 434 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE435 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.12999999523162842d, (double)0.15000000596046448d, (double)0.15000000596046448d, 0d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 435 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE436 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.23999999463558197d, (double)0.25d, (double)0.25999999046325684d, 0d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 436 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE437 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.46000000834465027d, (double)0.44999998807907104d, (double)0.49000000953674316d, 0d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 437 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 438 to 440 hold the third component at 1 and carry the largest first and second values
		/// in this part: 0.75 to 0.82 and 0.68 to 0.76. Their fourth component goes 0.1, 0.2, 0.3.
		/// </summary>
		public static PDFPantoneColor PANTONE438 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.75d, (double)0.6800000071525574d, 1d, (double)0.10000000149011612d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 438 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE439 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.800000011920929d, (double)0.7300000190734863d, 1d, (double)0.20000000298023224d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 439 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE440 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.8199999928474426d, (double)0.7599999904632568d, 1d, (double)0.30000001192092896d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 440 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// 441 to 447 keep the second component at zero while the fourth climbs from 0.09 to 0.82.
		/// The first and third components are equal in 443, 444 and 445, and diverge most in 447
		/// (0.16 against 0.31).
		/// </summary>
		public static PDFPantoneColor PANTONE441 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.05999999865889549d, 0d, (double)0.07000000029802322d, (double)0.09000000357627869d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 441 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE442 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.07999999821186066d, 0d, (double)0.09000000357627869d, (double)0.1899999976158142d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 442 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE443 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.11999999731779099d, 0d, (double)0.11999999731779099d, (double)0.30000001192092896d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 443 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE444 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.15000000596046448d, 0d, (double)0.15000000596046448d, (double)0.41999998688697815d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 444 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE445 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.20000000298023224d, 0d, (double)0.20000000298023224d, (double)0.6499999761581421d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 445 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE446 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.20999999344348907d, 0d, (double)0.23000000417232513d, (double)0.75d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 446 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor PANTONE447 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {(double)0.1599999964237213d, 0d, (double)0.3100000023841858d, (double)0.8199999928474426d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE 447 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// The Warm Gray properties are named by step rather than by number, but the colorant
		/// string still carries the full ink name. Across steps 1 to 11 the first component stays
		/// zero and no other component ever decreases from one step to the next. Step 1 gives {0,
		/// 0.02, 0.03, 0.06} and step 11 gives {0, 0.17, 0.34, 0.62}.
		/// </summary>
		public static PDFPantoneColor WarmGray1 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.019999999552965164d, (double)0.029999999329447746d, (double)0.05999999865889549d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 1 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// Steps 1 and 2 share a second component of 0.02 and differ only in the third (0.03
		/// against 0.05) and the fourth (0.06 against 0.09).
		/// </summary>
		public static PDFPantoneColor WarmGray2 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.019999999552965164d, (double)0.05000000074505806d, (double)0.09000000357627869d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 2 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor WarmGray3 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.03999999910593033d, (double)0.07999999821186066d, (double)0.17000000178813934d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 3 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// Steps 3 and 4 likewise share a second component of 0.04. Step 4 differs from step 3 by
		/// 0.01 in the third component and 0.07 in the fourth.
		/// </summary>
		public static PDFPantoneColor WarmGray4 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.03999999910593033d, (double)0.09000000357627869d, (double)0.23999999463558197d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 4 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor WarmGray5 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.05000000074505806d, (double)0.10000000149011612d, (double)0.28999999165534973d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 5 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// Step 6 raises the fourth component only from 0.29 to 0.31, the smallest step-to-step
		/// gain in the Warm Gray series. The other gains in that component range from 0.03 to 0.08.
		/// </summary>
		public static PDFPantoneColor WarmGray6 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.05999999865889549d, (double)0.11999999731779099d, (double)0.3100000023841858d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 6 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor WarmGray7 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.07999999821186066d, (double)0.14000000059604645d, (double)0.3799999952316284d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 7 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor WarmGray8 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.09000000357627869d, (double)0.1599999964237213d, (double)0.4300000071525574d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 8 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor WarmGray9 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.10999999940395355d, (double)0.20000000298023224d, (double)0.4699999988079071d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 9 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// From step 9 to step 11 the third component grows fastest of the three non-zero
		/// components, going from 0.20 to 0.28 and then to 0.34.
		/// </summary>
		public static PDFPantoneColor WarmGray10 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.14000000059604645d, (double)0.2800000011920929d, (double)0.550000011920929d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 10 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor WarmGray11 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, (double)0.17000000178813934d, (double)0.3400000035762787d, (double)0.6200000047683716d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Warm Gray 11 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// The Cool Gray steps leave the first three components at zero and vary only the fourth,
		/// which goes 0.06, 0.10, 0.17, 0.24 for steps 1 to 4. This matches the pattern of 420 to
		/// 427.
		/// </summary>
		public static PDFPantoneColor CoolGray1 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.05999999865889549d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Cool Gray 1 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		public static PDFPantoneColor CoolGray2 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.10000000149011612d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Cool Gray 2 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// Cool Gray 3 shares its fourth value of 0.17 with Warm Gray 3. The two differ only in
		/// Warm Gray 3's non-zero second and third components (0.04 and 0.08).
		/// </summary>
		public static PDFPantoneColor CoolGray3 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.17000000178813934d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Cool Gray 3 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

		/// <summary>
		/// Cool Gray 4 yields {0, 0, 0, 0.24} at full tint, the same fourth value as Warm Gray 4.
		/// Warm Gray 4's second and third components (0.04 and 0.09) are all that separate the two
		/// tint transforms.
		/// </summary>
		public static PDFPantoneColor CoolGray4 {
			get {
				GARSALIX.Components.PDF4NET.Functions.PDFType2Function c = new GARSALIX.Components.PDF4NET.Functions.PDFType2Function(true);
				c.C1 = new double[] {0d, 0d, 0d, (double)0.23999999463558197d};
				PDFSeparationColorSpace cc = new PDFSeparationColorSpace();
				cc.Colorant = "PANTONE Cool Gray 4 C";
				cc.TintTransform = c;
				return new PDFPantoneColor(cc);
			}
		}

	}
}
