/*
 * Builds ready-made spot colours for PDF drawing. Each static property getter creates a separation
 * colour space named after one ink, attaches a Type 2 (exponential interpolation) function as its
 * tint transform, and wraps the space in a new PDFPantoneColor. Nothing is cached or shared, so
 * every read of a property constructs a fresh colour space, function and colour object. The only
 * data that differ between getters are the colorant string and the four entries of the function's
 * C1 array. The getters do not call one another and can be read in any order.
 */
using GARSALIX.Components.PDF4NET.PDFFile;
using GARSALIX.Components.PDF4NET.IO;
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	public partial class PDFPantoneColor : PDFSeparationColor
	{

		/// <summary>
		/// Every getter below repeats this one's five steps exactly, with no shared helper. A
		/// change to how a colour is built therefore has to be made in each getter by hand.
		/// </summary>
		static public PDFPantoneColor PANTONE193
		{
			get
			{
				// A new space is made on every read, so a caller that edits the space of a
				// returned colour cannot change what later reads of this or any other property
				// produce.
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				// The colorant string names the ink of the separation, and separations are matched
				// by that name. Its number must agree with the property name, as PANTONE193 does
				// with "PANTONE 193 C"; a mismatch would name a different ink.
				colorSpace.Colorant = "PANTONE 193 C";
				// Every getter passes true here. Any change to this argument should be made in all
				// of them so the colours stay consistent.
				PDFType2Function f = new PDFType2Function(true);
				// Under the Type 2 formula C0 + x^N·(C1 − C0), a tint x of 1 always yields C1
				// exactly, whatever C0 and N are. Full tint of this ink therefore gives the
				// outputs 0.0, 1.0, about 0.66 and about 0.13. The length of C1 sets how many
				// outputs the function produces, and every getter here uses four.
				f.C1 = new double[] { 0.0, 1.0, 0.6600000262260437, 0.12999999523162842 };
				// As the tint transform, this function is what converts a tint value of the ink
				// into the four outputs above.
				colorSpace.TintTransform = f;
				// Returns a new colour over the space just built. No instance is kept in a static
				// field, so two reads give two distinct objects.
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Same as PANTONE193 except for the last two entries: the third drops to about 0.64 and
		/// the fourth rises to about 0.33.
		/// </summary>
		static public PDFPantoneColor PANTONE194
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 194 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.6399999856948853, 0.33000001311302185 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Ends the 193 to 195 run, with the fourth entry at about 0.55 and the third at about
		/// 0.60.
		/// </summary>
		static public PDFPantoneColor PANTONE195
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 195 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.6000000238418579, 0.550000011920929 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Declared between 195 and 196. Declaration order has no effect because each property is
		/// reached by name.
		/// </summary>
		static public PDFPantoneColor PANTONE1895
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 1895 C";
				PDFType2Function f = new PDFType2Function(true);
				// The leading 0 is an int literal that C# converts to 0.0 in the double array.
				// Unlike 193 to 195, the last entry is zero here.
				f.C1 = new double[] { 0, 0.28000000119209290, 0.07000000029802322, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// Same shape as 1895, with larger second and third entries of about 0.41 and 0.09.
		/// </summary>
		static public PDFPantoneColor PANTONE1905
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 1905 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.40999999642372131, 0.090000003576278687, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The second entry rises to about 0.71 and the third to about 0.20, while the fourth stays
		/// zero.
		/// </summary>
		static public PDFPantoneColor PANTONE1915
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 1915 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.7099999785423279, 0.20000000298023224, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The second entry reaches 1.0 with the fourth still zero, so full tint gives no fourth
		/// output.
		/// </summary>
		static public PDFPantoneColor PANTONE1925
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 1925 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 1.0, 0.550000011920929, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// From here to 1955 the fourth entry grows step by step; it is about 0.05 here.
		/// </summary>
		static public PDFPantoneColor PANTONE1935
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 1935 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.5699999928474426, 0.05000000074505806 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The fourth entry is about 0.19 and the third about 0.56.
		/// </summary>
		static public PDFPantoneColor PANTONE1945
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 1945 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.5600000023841858, 0.1899999976158142 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The fourth entry is about 0.37. The four-digit colorant string must stay exactly as
		/// written so the ink name is not altered.
		/// </summary>
		static public PDFPantoneColor PANTONE1955
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 1955 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.6000000238418579, 0.3700000047683716 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Resumes the three-digit run. C1 is 0, 0.25, about 0.04 and 0.0, so full tint gives only
		/// small second and third outputs.
		/// </summary>
		static public PDFPantoneColor PANTONE196
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 196 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.25, 0.03999999910593033, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The second entry is about 0.45 and the third about 0.10, still with a zero fourth entry.
		/// </summary>
		static public PDFPantoneColor PANTONE197
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 197 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.44999998807907104, 0.10000000149011612, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The second entry is about 0.78 and the third about 0.33.
		/// </summary>
		static public PDFPantoneColor PANTONE198
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 198 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.7799999713897705, 0.33000001311302185, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The second entry reaches 1.0 and the third is about 0.62, with no fourth output.
		/// </summary>
		static public PDFPantoneColor PANTONE199
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 199 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 1.0, 0.6200000047683716, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The 200 to 202 run keeps 1.0 as the second entry and raises only the fourth, which is
		/// about 0.12 here.
		/// </summary>
		static public PDFPantoneColor PANTONE200
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 200 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.6299999952316284, 0.11999999731779099 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The fourth entry is about 0.29, with the third unchanged from 200 at about 0.63.
		/// </summary>
		static public PDFPantoneColor PANTONE201
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 201 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.6299999952316284, 0.28999999165534973 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The third entry eases to about 0.61 while the fourth reaches about 0.43.
		/// </summary>
		static public PDFPantoneColor PANTONE202
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 202 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.6100000143051147, 0.4300000071525574 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Starts a light group whose third entry stays near 0.03 while the second grows. Here the
		/// second entry is about 0.34.
		/// </summary>
		static public PDFPantoneColor PANTONE203
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 203 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.3400000035762787, 0.029999999329447746, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Shares its third entry of about 0.03 with 203, but the second entry rises to about 0.58.
		/// </summary>
		static public PDFPantoneColor PANTONE204
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 204 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.5799999833106995, 0.029999999329447746, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The second entry is about 0.84 and the third about 0.09.
		/// </summary>
		static public PDFPantoneColor PANTONE205
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 205 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.8399999737739563, 0.09000000357627869, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The 206 to 209 run has 1.0 as its second entry and a third entry between about 0.34 and
		/// 0.43. Here the fourth entry is about 0.03.
		/// </summary>
		static public PDFPantoneColor PANTONE206
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 206 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.3799999952316284, 0.029999999329447746 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The third entry is about 0.43 and the fourth about 0.19.
		/// </summary>
		static public PDFPantoneColor PANTONE207
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 207 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.4300000071525574, 0.1899999976158142 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The third entry is about 0.36 and the fourth about 0.37.
		/// </summary>
		static public PDFPantoneColor PANTONE208
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 208 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.36000001430511475, 0.3700000047683716 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The fourth entry is about 0.53, the largest in the 206 to 209 run.
		/// </summary>
		static public PDFPantoneColor PANTONE209
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 209 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.3400000035762787, 0.5299999713897705 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Returns to a zero fourth entry, with the second at about 0.39 and the third at about
		/// 0.06.
		/// </summary>
		static public PDFPantoneColor PANTONE210
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 210 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.38999998569488525, 0.05999999865889549, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The second entry is about 0.55 and the third about 0.08.
		/// </summary>
		static public PDFPantoneColor PANTONE211
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 211 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.550000011920929, 0.07999999821186066, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The second entry is about 0.72 and the third about 0.11.
		/// </summary>
		static public PDFPantoneColor PANTONE212
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 212 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.7200000286102295, 0.10999999940395355, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The second entry is about 0.95 and the third about 0.27, still with a zero fourth entry.
		/// </summary>
		static public PDFPantoneColor PANTONE213
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 213 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.949999988079071, 0.27000001072883606, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The second entry is back to 1.0, with a third of about 0.34 and a small fourth of about
		/// 0.08.
		/// </summary>
		static public PDFPantoneColor PANTONE214
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 214 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.3400000035762787, 0.07999999821186066 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// Like 214, but the fourth entry grows to about 0.27.
		/// </summary>
		static public PDFPantoneColor PANTONE215
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 215 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.3499999940395355, 0.27000001072883606 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Unlike 214 and 215, the second entry is about 0.95 rather than 1.0. The fourth entry is
		/// about 0.49.
		/// </summary>
		static public PDFPantoneColor PANTONE216
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 216 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 0.949999988079071, 0.4000000059604645, 0.49000000953674316 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Only the second entry, about 0.28, is nonzero, so full tint yields a single nonzero
		/// output.
		/// </summary>
		static public PDFPantoneColor PANTONE217
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 217 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.28000000119209290, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The first entry is nonzero here, about 0.02, alongside a second entry of about 0.61. The
		/// last two entries are zero.
		/// </summary>
		static public PDFPantoneColor PANTONE218
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 218 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.019999999552965164, 0.6100000143051147, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}

		}

		/// <summary>
		/// The first entry is about 0.01 and the second about 0.88.
		/// </summary>
		static public PDFPantoneColor PANTONE219
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 219 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.009999999776482582, 0.8799999952316284, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The 220 to 222 run keeps 1.0 as the second entry with a small third entry. Here the
		/// third is about 0.13 and the fourth about 0.17.
		/// </summary>
		static public PDFPantoneColor PANTONE220
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 220 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 1.0, 0.12999999523162842, 0.17000000178813934 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The third entry is about 0.15 and the fourth about 0.30.
		/// </summary>
		static public PDFPantoneColor PANTONE221
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 221 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.15000000596046448, 0.30000001192092896 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The fourth entry is about 0.59, the largest of the 220 to 222 run.
		/// </summary>
		static public PDFPantoneColor PANTONE222
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 222 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.10000000149011612, 0.5899999737739563 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}

		}

		/// <summary>
		/// Like 217, only the second entry is nonzero, here about 0.46.
		/// </summary>
		static public PDFPantoneColor PANTONE223
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 223 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.46000000834465027, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The first entry is about 0.01 and the second about 0.63; the rest are zero.
		/// </summary>
		static public PDFPantoneColor PANTONE224
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 224 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.009999999776482582, 0.6299999952316284, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}

		}
		/// <summary>
		/// Same first entry as 224, with the second raised to about 0.83.
		/// </summary>
		static public PDFPantoneColor PANTONE225
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 225 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.009999999776482582, 0.8299999833106995, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}

		}
		/// <summary>
		/// Only the second entry, about 0.99, is nonzero.
		/// </summary>
		static public PDFPantoneColor PANTONE226
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 226 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.9900000095367432, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// Second entry 1.0, with a third of about 0.07 and a fourth of about 0.19.
		/// </summary>
		static public PDFPantoneColor PANTONE227
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 227 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.07000000029802322, 0.1899999976158142 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The third entry shrinks to about 0.04 and the fourth grows to about 0.41.
		/// </summary>
		static public PDFPantoneColor PANTONE228
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 228 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.03999999910593033, 0.4099999964237213 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The third entry is about 0.15 and the fourth about 0.60.
		/// </summary>
		static public PDFPantoneColor PANTONE229
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 229 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.0, 1.0, 0.15000000596046448, 0.6000000238418579 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// Only the second entry, about 0.34, is nonzero.
		/// </summary>
		static public PDFPantoneColor PANTONE230
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 230 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0, 0.3400000035762787, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// A small first entry of about 0.01 and a second of about 0.52.
		/// </summary>
		static public PDFPantoneColor PANTONE231
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 231 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.009999999776482582, 0.5199999809265137, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The first entry is about 0.03 and the second about 0.67.
		/// </summary>
		static public PDFPantoneColor PANTONE232
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 232 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.029999999329447746, 0.6700000166893005, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The first entry grows to about 0.11 and the second reaches 1.0, with the last two
		/// entries zero.
		/// </summary>
		static public PDFPantoneColor PANTONE233
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 233 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.10999999940395355, 1.0, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// The first entry is about 0.06 and the fourth about 0.26, with 1.0 as the second.
		/// </summary>
		static public PDFPantoneColor PANTONE234
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 234 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.05999999865889549, 1.0, 0.0, 0.25999999046325684 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}

		/// <summary>
		/// Like 234 but with a fourth entry of about 0.40 and a first of about 0.05.
		/// </summary>
		static public PDFPantoneColor PANTONE235
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 235 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.05000000074505806, 1.0, 0.0, 0.4000000059604645 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The first entry is about 0.01 and the second about 0.30; the last two are zero.
		/// </summary>
		static public PDFPantoneColor PANTONE236
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 236 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.009999999776482582, 0.30000001192092896, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The first entry is about 0.03 and the second about 0.49.
		/// </summary>
		static public PDFPantoneColor PANTONE237
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 237 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.029999999329447746, 0.49000000953674316, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The first entry is about 0.06 and the second about 0.63.
		/// </summary>
		static public PDFPantoneColor PANTONE238
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 238 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.05999999865889549, 0.6299999952316284, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The first entry is about 0.11 and the second about 0.79.
		/// </summary>
		static public PDFPantoneColor PANTONE239
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 239 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.10999999940395355, 0.7900000214576721, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The first entry is about 0.18 and the second about 0.94, still with zero third and
		/// fourth entries.
		/// </summary>
		static public PDFPantoneColor PANTONE240
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 240 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.18000000715255737, 0.9399999976158142, 0.0, 0.0 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
		/// <summary>
		/// The last colour here has a first entry of about 0.27, a second of 1.0, a zero third and
		/// a small fourth of about 0.02. A new colour is added by copying a whole getter and
		/// changing both the colorant string and the C1 values.
		/// </summary>
		static public PDFPantoneColor PANTONE241
		{
			get
			{
				PDFSeparationColorSpace colorSpace = new PDFSeparationColorSpace();
				colorSpace.Colorant = "PANTONE 241 C";
				PDFType2Function f = new PDFType2Function(true);
				f.C1 = new double[] { 0.27000001072883606, 1.0, 0.0, 0.019999999552965164 };
				colorSpace.TintTransform = f;
				return new PDFPantoneColor(colorSpace);
			}
		}
	}
}
