/*
 * Exposes a run of named spot colors as static properties of the partial PDFPantoneColor class,
 * each built on demand from a separation color space. Every getter follows the same three steps:
 * create a PDFType2Function and set its four-entry C1 array, create a PDFSeparationColorSpace
 * carrying the colorant name and that function, then wrap the space in a new PDFPantoneColor. No
 * state is shared between properties or between calls, since every read allocates new objects and
 * no static field is touched. Only the C1 values and the colorant string differ from one property
 * to the next.
 */
using System.Drawing;
using GARSALIX.Components.PDF4NET;
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	public partial class PDFPantoneColor : PDFSeparationColor
	{
		/// <summary>
		/// Each read of this property builds a fresh function, space and color, so two reads return
		/// distinct objects that share no state. A caller can change one result without affecting
		/// the next read, but comparing two reads by reference is always false. Every other
		/// property in this file repeats this pattern, changing only C1 and Colorant.
		/// </summary>
		public static PDFPantoneColor PANTONE356
		{
			get
			{
				// The boolean argument is passed as is and its meaning lies inside
				// PDFType2Function. Every property in this file passes true, so changing it here
				// alone would make this one color build its function differently from all its
				// neighbours.
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// C1 holds four outputs, one per component the tint transform produces. A PDF Type
				// 2 function computes C0 + t^N × (C1 − C0), so at full tint (t = 1) the result
				// equals C1 whatever N and C0 are, because 1^N is 1. Values such as
				// 0.949999988079071 are the double closest to the single-precision 0.95, so
				// widening float 0.95 gives exactly this number. All entries in this file stay
				// within 0 to 1.
				tintTransform.C1 = new double[]{0.949999988079071, 0, 1, 0.27000001072883606};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				// Colorant is the separation name that goes with the space. The property name
				// drops the spaces and the trailing " C", so renaming the property leaves this
				// string unchanged, and the reverse is also true. The name and the C1 values must
				// be edited together to keep a color consistent.
				colorSpace.Colorant = "PANTONE 356 C";
				// The function is attached only after its C1 array is filled, so the space is
				// fully configured before it reaches the constructor on the next line.
				colorSpace.TintTransform = tintTransform;
				// PDFPantoneColor extends PDFSeparationColor, so the returned value can be used
				// wherever a separation color is expected. The space is created inside this getter
				// and nothing else references it.
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE357
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Compared with the previous property, the first output drops to about 0.80 and
				// the fourth rises to about 0.56. With t = 1 the transform therefore yields
				// roughly [0.80, 0, 1, 0.56].
				tintTransform.C1 = new double[]{0.800000011920929, 0, 1, 0.5600000023841858};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 357 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE358
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The second and fourth entries are zero, so at full tint only the first and third
				// outputs are nonzero. If C0 were all zeros and N were 1, a tint of 0.5 would give
				// about [0.135, 0, 0.19, 0], halving each entry.
				tintTransform.C1 = new double[]{0.27000001072883606, 0, 0.3799999952316284, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 358 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE359
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Same shape as the previous color with larger first and third entries (0.36 and
				// 0.49), so this color's full-tint result is stronger in the same two outputs.
				tintTransform.C1 = new double[]{0.36000001430511475, 0, 0.49000000953674316, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 359 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE360
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The first and third entries rise again to about 0.58 and 0.80 while the others
				// stay zero, continuing the increasing run that began two properties earlier.
				tintTransform.C1 = new double[]{0.5799999833106995, 0, 0.800000011920929, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 360 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE361
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The third entry reaches its maximum of 1 and the fourth is still zero. At full
				// tint this gives about [0.69, 0, 1, 0].
				tintTransform.C1 = new double[]{0.6899999976158142, 0, 1, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 361 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE362
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// A small nonzero fourth entry of about 0.09 appears here, unlike the three
				// previous colors. The following two properties increase it further while the
				// first entry decreases slightly.
				tintTransform.C1 = new double[]{0.699999988079071, 0, 1, 0.09000000357627869};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 362 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE363
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.6800000071525574, 0, 1, 0.23999999463558197};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 363 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE364
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// With a fourth entry of about 0.42, this is the heaviest fourth value in the run
				// starting with PANTONE360. The next property returns to zero there.
				tintTransform.C1 = new double[]{0.6499999761581421, 0, 1, 0.41999998688697815};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 364 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE365
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The entries fall back to low values (about 0.12 and 0.29), so this property
				// starts a new light-to-dark run with the same two-output shape as PANTONE358.
				tintTransform.C1 = new double[]{0.11999999731779099, 0, 0.28999999165534973, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 365 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE366
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.20000000298023224, 0, 0.4399999976158142, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 366 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE367
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.3199999928474426, 0, 0.5899999737739563, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 367 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE368
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Like PANTONE361, this color saturates the third output at 1 with a zero fourth
				// entry. Only the first entry, about 0.57, separates the two at full tint.
				tintTransform.C1 = new double[]{0.5699999928474426, 0, 1, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 368 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE369
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.5899999737739563, 0, 1, 0.07000000029802322};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 369 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE370
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Full tint yields roughly [0.56, 0, 1, 0.27]. Every C1 array in this file has a
				// zero second entry up to PANTONE3975, so this output only varies in later
				// properties.
				tintTransform.C1 = new double[]{0.5600000023841858, 0, 1, 0.27000001072883606};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 370 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE371
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The fourth entry climbs to about 0.56 while the first drops to 0.43, ending the
				// run that began at PANTONE365.
				tintTransform.C1 = new double[]{0.4300000071525574, 0, 1, 0.5600000023841858};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 371 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE372
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Another light starting point, with two nonzero entries (about 0.10 and 0.33) and
				// zeros elsewhere.
				tintTransform.C1 = new double[]{0.10000000149011612, 0, 0.33000001311302185, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 372 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE373
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.1599999964237213, 0, 0.46000000834465027, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 373 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE374
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The values keep rising across this run. A full-tint result of about [0.24, 0,
				// 0.57, 0] lies between the previous and next colors.
				tintTransform.C1 = new double[]{0.23999999463558197, 0, 0.5699999928474426, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 374 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE375
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.4099999964237213, 0, 0.7799999713897705, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 375 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE376
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// 0.5 is exactly representable in both float and double, so this entry shows no
				// rounding digits, unlike most others in the file.
				tintTransform.C1 = new double[]{0.5, 0, 1, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 376 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE377
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Full tint gives about [0.45, 0, 1, 0.24]. The first entry shrinks and the fourth
				// grows across this and the following property.
				tintTransform.C1 = new double[]{0.44999998807907104, 0, 1, 0.23999999463558197};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 377 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE378
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The fourth entry of about 0.60 is the largest value that position takes anywhere
				// in this file.
				tintTransform.C1 = new double[]{0.3400000035762787, 0, 1, 0.6000000238418579};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 378 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE379
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// With a first entry of about 0.09, this color leans almost entirely on the third
				// output at a moderate level of 0.58.
				tintTransform.C1 = new double[]{0.09000000357627869, 0, 0.5799999833106995, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 379 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE380
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.12999999523162842, 0, 0.7200000286102295, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 380 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE381
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The third entry approaches 1 (about 0.91) while the first stays near 0.20,
				// bridging to the saturated third output in the next property.
				tintTransform.C1 = new double[]{0.20000000298023224, 0, 0.9100000262260437, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 381 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE382
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The third output is fully saturated and the fourth is zero, so this property's
				// full-tint result is about [0.29, 0, 1, 0].
				tintTransform.C1 = new double[]{0.28999999165534973, 0, 1, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 382 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE383
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.20000000298023224, 0, 1, 0.1899999976158142};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 383 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE384
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Full tint gives about [0.18, 0, 1, 0.31]. The first entry keeps shrinking as the
				// fourth grows through PANTONE385.
				tintTransform.C1 = new double[]{0.18000000715255737, 0, 1, 0.3100000023841858};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 384 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE385
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The first entry is only about 0.03 and the fourth about 0.58, so at full tint
				// the third and fourth outputs dominate.
				tintTransform.C1 = new double[]{0.029999999329447746, 0, 1, 0.5799999833106995};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 385 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE386
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// A light member again, with only the first and third entries nonzero (about 0.06
				// and 0.56).
				tintTransform.C1 = new double[]{0.05999999865889549, 0, 0.5600000023841858, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 386 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE387
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.10000000149011612, 0, 0.7400000095367432, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 387 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE388
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Full tint yields about [0.14, 0, 0.79, 0]. The first and third entries rise
				// together through PANTONE389.
				tintTransform.C1 = new double[]{0.14000000059604645, 0, 0.7900000214576721, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 388 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE389
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.20000000298023224, 0, 0.8500000238418579, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 389 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE390
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The third output saturates at 1 with a small fourth entry of about 0.08,
				// starting a run that darkens through PANTONE392.
				tintTransform.C1 = new double[]{0.2199999988079071, 0, 1, 0.07999999821186066};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 390 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE391
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.12999999523162842, 0, 1, 0.33000001311302185};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 391 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE392
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The fourth entry reaches about 0.49 and the first falls to about 0.07, ending
				// this run.
				tintTransform.C1 = new double[]{0.07000000029802322, 0, 1, 0.49000000953674316};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 392 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE393
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The light run restarts here with a first entry of about 0.03 and a third entry
				// of 0.55.
				tintTransform.C1 = new double[]{0.029999999329447746, 0, 0.550000011920929, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 393 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE394
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.05999999865889549, 0, 0.7599999904632568, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 394 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE395
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.07999999821186066, 0, 0.8500000238418579, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 395 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE396
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The third entry reaches about 0.94, the highest short of 1 in this group, before
				// the next property saturates it.
				tintTransform.C1 = new double[]{0.10999999940395355, 0, 0.9399999976158142, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 396 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE397
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.10000000149011612, 0, 1, 0.10999999940395355};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 397 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE398
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Full tint gives about [0.07, 0, 1, 0.28]. The first entry keeps decreasing as
				// the fourth increases.
				tintTransform.C1 = new double[]{0.07000000029802322, 0, 1, 0.2800000011920929};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 398 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE399
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The first entry is exactly zero here, so at full tint only the third and fourth
				// outputs are nonzero.
				tintTransform.C1 = new double[]{0, 0, 1, 0.4300000071525574};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 399 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The four-digit names follow PANTONE399 rather than being placed in numeric order.
		/// Because every property is an independent static getter, their order in the class has no
		/// effect on behaviour.
		/// </summary>
		public static PDFPantoneColor PANTONE3935
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// A first entry of about 0.01 and a third of about 0.68 make this the lightest of
				// the four-digit group at full tint.
				tintTransform.C1 = new double[]{0.009999999776482582, 0, 0.6800000071525574, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 3935 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE3945
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.029999999329447746, 0, 0.8500000238418579, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 3945 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE3955
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The third output is saturated with zeros in the second and fourth positions,
				// giving about [0.06, 0, 1, 0] at full tint.
				tintTransform.C1 = new double[]{0.05999999865889549, 0, 1, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 3955 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE3965
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				tintTransform.C1 = new double[]{0.07999999821186066, 0, 1, 0};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 3965 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE3975
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The first entry drops to zero and the fourth rises to about 0.29, matching the
				// shape PANTONE399 has.
				tintTransform.C1 = new double[]{0, 0, 1, 0.28999999165534973};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 3975 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE3985
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// This is the first C1 in the file with a nonzero second entry (about 0.03), so
				// all four positions can now differ from zero in this range of colors.
				tintTransform.C1 = new double[]{0, 0.029999999329447746, 1, 0.4099999964237213};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 3985 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE3995
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Same first three entries as the previous property, with only the fourth raised
				// to about 0.64. The two colors differ at full tint in that single output.
				tintTransform.C1 = new double[]{0, 0.029999999329447746, 1, 0.6399999856948853};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 3995 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE400
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// All four entries are small, the largest being about 0.16 in the fourth position.
				// At full tint this color produces the weakest output of any property in the file.
				tintTransform.C1 = new double[]{0, 0.029999999329447746, 0.05999999865889549, 0.1599999964237213};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 400 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE401
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Every nonzero entry grows compared with PANTONE400, giving about [0, 0.05, 0.11,
				// 0.23] at full tint.
				tintTransform.C1 = new double[]{0, 0.05000000074505806, 0.10999999940395355, 0.23000000417232513};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 401 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE402
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The second, third and fourth entries increase again while the first stays zero,
				// continuing the steady rise from PANTONE400.
				tintTransform.C1 = new double[]{0, 0.05999999865889549, 0.14000000059604645, 0.3100000023841858};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 402 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE403
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// Full tint yields about [0, 0.07, 0.17, 0.43]. The fourth entry rises fastest of
				// the three nonzero positions across this run.
				tintTransform.C1 = new double[]{0, 0.07000000029802322, 0.17000000178813934, 0.4300000071525574};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 403 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}

		public static PDFPantoneColor PANTONE404
		{
			get
			{
				PDFType2Function tintTransform = new PDFType2Function(true); 
				// The last color in this range has the largest values of the PANTONE400 run: about
				// 0.08, 0.22 and 0.56 in the second to fourth positions. In that run the fourth
				// entries are 0.16, 0.23, 0.31, 0.43 and 0.56, each larger than the one before.
				tintTransform.C1 = new double[]{0, 0.07999999821186066, 0.2199999988079071, 0.5600000023841858};
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 404 C";
				colorSpace.TintTransform = tintTransform;
				return new PDFPantoneColor(colorSpace);
			}
		}
	}
}
