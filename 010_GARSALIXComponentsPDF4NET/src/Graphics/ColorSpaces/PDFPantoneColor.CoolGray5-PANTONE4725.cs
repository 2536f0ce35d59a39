/*
 * Defines a table of named spot colours on the partial PDFPantoneColor class, each ready to use as
 * a PDF Separation colour. Every getter builds a new PDFSeparationColorSpace and wraps it in a new
 * PDFPantoneColor. The colour space's Colorant string names the ink, and its TintTransform is a
 * PDFType2Function with a four-element C1 array. Nothing is cached or shared between properties or
 * between calls. Every read returns a fresh object with its own array, so changing one returned
 * colour cannot affect another. The properties are independent and can be read in any order.
 */
using GARSALIX.Components.PDF4NET.Functions;

namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	public partial class PDFPantoneColor : PDFSeparationColor
	{
		/// <summary>
		/// Each access runs the whole expression again, so two reads of CoolGray5 give distinct
		/// objects and distinct C1 arrays. Under the PDF Type 2 function rules, the output at tint
		/// 1.0 equals C1, so full-tint Cool Gray 5 maps to {0,0,0,0.29}. C0 and the exponent are
		/// not assigned here and keep whatever the PDFType2Function(true) constructor gives them,
		/// and those values decide the result at intermediate tints.
		/// </summary>
		public static PDFPantoneColor CoolGray5{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Cool Gray 5 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0,0,0.29f}}});}}	
		public static PDFPantoneColor CoolGray6{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Cool Gray 6 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0,0,0.31f}}});}}	
		/// <summary>
		/// The f suffix makes each literal a float, which is widened to double when the array is
		/// built. So 0.37f is stored as roughly 0.3700000048 rather than the double nearest 0.37.
		/// Literals written as 0 or 1 are exact either way.
		/// </summary>
		public static PDFPantoneColor CoolGray7{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Cool Gray 7 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0,0,0.37f}}});}}	
		/// <summary>
		/// From Cool Gray 8 on, the second component becomes nonzero (0.01 here, 0.02 by Cool Gray
		/// 10). The fourth keeps rising, from 0.29 at Cool Gray 5 to 0.68 at Cool Gray 11.
		/// </summary>
		public static PDFPantoneColor CoolGray8{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Cool Gray 8 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.01f,0,0.43f}}});}}	
		public static PDFPantoneColor CoolGray9{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Cool Gray 9 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.01f,0,0.51f}}});}}	
		public static PDFPantoneColor CoolGray10{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Cool Gray 10 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.02f,0,0.60f}}});}}	
		public static PDFPantoneColor CoolGray11{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Cool Gray 11 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.02f,0,0.68f}}});}}	
		/// <summary>
		/// The Colorant string, not the property name, is what goes into the colour space. Renaming
		/// Black2 leaves the colorant unchanged, while editing the string changes which separation
		/// the colour refers to.
		/// </summary>
		public static PDFPantoneColor Black2{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Black 2 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.03f,0.55f,0.87f}}});}}	
		public static PDFPantoneColor Black3{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Black 3 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.6f,0,0.6f,0.91f}}});}}	
		public static PDFPantoneColor Black4{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Black 4 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.22f,1,0.89f}}});}}	
		public static PDFPantoneColor Black5{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Black 5 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.4f,0.22f,0.87f}}});}}	
		/// <summary>
		/// Black6 is the only entry here whose C1 reaches 1 in two components, the first and the
		/// fourth. Every value in this table lies between 0 and 1.
		/// </summary>
		public static PDFPantoneColor Black6{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Black 6 C",TintTransform=new PDFType2Function(true){C1=new double[]{1f,0.35f,0,1f}}});}}	
		public static PDFPantoneColor Black7{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE Black 7 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0,0.15f,0.82f}}});}}	
		/// <summary>
		/// Numbered inks get a PANTONE prefix in the property name because a C# identifier cannot
		/// start with a digit. The Colorant string keeps the plain form, such as "PANTONE 448 C".
		/// </summary>
		public static PDFPantoneColor PANTONE448{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 448 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.65f,0.58f,1,0.35f}}});}}	
		public static PDFPantoneColor PANTONE449{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 449 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.65f,0.55f,1,0.28f}}});}}	
		public static PDFPantoneColor PANTONE450{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 450 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.6f,0.5f,1,0.22f}}});}}	
		/// <summary>
		/// From 451 to 454 the fourth component is 0 and the first three shrink together, from
		/// 0.33, 0.28, 0.58 down to 0.09, 0.06, 0.17.
		/// </summary>
		public static PDFPantoneColor PANTONE451{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 451 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.33f,0.28f,0.58f,0f}}});}}	
		public static PDFPantoneColor PANTONE452{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 452 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.24f,0.18f,0.42f,0f}}});}}	
		public static PDFPantoneColor PANTONE453{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 453 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.14f,0.1f,0.27f,0f}}});}}	
		public static PDFPantoneColor PANTONE454{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 454 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.09f,0.06f,0.17f,0f}}});}}	
		/// <summary>
		/// The four-digit entries 4485 through 4545 keep the first component at 0. The fourth steps
		/// down from 0.69 to 0.06 and the third from 1 to 0.19.
		/// </summary>
		public static PDFPantoneColor PANTONE4485{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4485 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.26f,1,0.69f}}});}}	
		public static PDFPantoneColor PANTONE4495{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4495 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.2f,0.95f,0.46f}}});}}	
		public static PDFPantoneColor PANTONE4505{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4505 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.15f,0.78f,0.36f}}});}}	
		public static PDFPantoneColor PANTONE4515{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4515 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.09f,0.5f,0.24f}}});}}	
		public static PDFPantoneColor PANTONE4525{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4525 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.07f,0.39f,0.17f}}});}}	
		public static PDFPantoneColor PANTONE4535{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4535 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.04f,0.3f,0.11f}}});}}	
		public static PDFPantoneColor PANTONE4545{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4545 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.03f,0.19f,0.06f}}});}}	
		/// <summary>
		/// Entries 455 to 457 fix the third component at 1 and keep the second between 0.15 and
		/// 0.17. They differ mostly in the fourth: 0.65, 0.43, 0.28.
		/// </summary>
		public static PDFPantoneColor PANTONE455{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 455 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.17f,1,0.65f}}});}}	
		public static PDFPantoneColor PANTONE456{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 456 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.15f,1,0.43f}}});}}	
		public static PDFPantoneColor PANTONE457{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 457 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.15f,1,0.28f}}});}}	
		/// <summary>
		/// Entries 458 to 461 return to a zero fourth component, with the third falling 0.73, 0.55,
		/// 0.44, 0.35.
		/// </summary>
		public static PDFPantoneColor PANTONE458{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 458 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.1f,0.1f,0.73f,0f}}});}}	
		public static PDFPantoneColor PANTONE459{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 459 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.06f,0.07f,0.55f,0f}}});}}	
		public static PDFPantoneColor PANTONE460{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 460 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.04f,0.05f,0.44f,0f}}});}}	
		public static PDFPantoneColor PANTONE461{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 461 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.03f,0.03f,0.35f,0f}}});}}	
		/// <summary>
		/// Entries 462 through 464 hold the third component at 1, while the first falls 0.5, 0.3,
		/// 0.1 and the second 0.58, 0.56, 0.49.
		/// </summary>
		public static PDFPantoneColor PANTONE462{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 462 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.5f,0.58f,1,0.45f}}});}}	
		public static PDFPantoneColor PANTONE463{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 463 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.3f,0.56f,1,0.37f}}});}}	
		public static PDFPantoneColor PANTONE464{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 464 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.1f,0.49f,1,0.35f}}});}}	
		/// <summary>
		/// Entries 465 to 468 again have a zero fourth component, and all three others drop
		/// together; the third goes 0.58, 0.43, 0.34, 0.23.
		/// </summary>
		public static PDFPantoneColor PANTONE465{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 465 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.2f,0.32f,0.58f,0f}}});}}	
		public static PDFPantoneColor PANTONE466{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 466 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.12f,0.22f,0.43f,0f}}});}}	
		public static PDFPantoneColor PANTONE467{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 467 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.09f,0.15f,0.34f,0f}}});}}	
		public static PDFPantoneColor PANTONE468{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 468 C",TintTransform=new PDFType2Function(true){C1=new double[]{0.06f,0.09f,0.23f,0f}}});}}	
		/// <summary>
		/// The 4625 to 4685 run keeps the first component at 0. The fourth falls from 0.79 to 0.04
		/// and the second from 0.6 to 0.07.
		/// </summary>
		public static PDFPantoneColor PANTONE4625{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4625 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.6f,1,0.79f}}});}}	
		public static PDFPantoneColor PANTONE4635{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4635 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.48f,0.96f,0.44f}}});}}	
		public static PDFPantoneColor PANTONE4645{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4645 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.37f,0.68f,0.28f}}});}}	
		public static PDFPantoneColor PANTONE4655{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4655 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.26f,0.45f,0.18f}}});}}	
		public static PDFPantoneColor PANTONE4665{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4665 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.18f,0.32f,0.1f}}});}}	
		public static PDFPantoneColor PANTONE4675{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4675 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.11f,0.21f,0.06f}}});}}	
		public static PDFPantoneColor PANTONE4685{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4685 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.07f,0.14f,0.04f}}});}}	
		/// <summary>
		/// Entries 469 to 471 hold the third component at 1 with the second near 0.52 to 0.59,
		/// while the fourth falls 0.62, 0.33, 0.18.
		/// </summary>
		public static PDFPantoneColor PANTONE469{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 469 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.52f,1,0.62f}}});}}	
		public static PDFPantoneColor PANTONE470{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 470 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.58f,1,0.33f}}});}}	
		public static PDFPantoneColor PANTONE471{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 471 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.59f,1,0.18f}}});}}	
		/// <summary>
		/// The last element here is the int literal 0, which converts to exactly 0.0, the same
		/// double that 0f gives. Mixing the two forms in one initializer therefore changes no
		/// stored value.
		/// </summary>
		public static PDFPantoneColor PANTONE472{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 472 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.34f,0.52f,0}}});}}	
		public static PDFPantoneColor PANTONE473{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 473 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.23f,0.36f,0}}});}}	
		public static PDFPantoneColor PANTONE474{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 474 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.15f,0.26f,0}}});}}	
		public static PDFPantoneColor PANTONE475{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 475 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.11f,0.2f,0}}});}}	
		/// <summary>
		/// The final run, 4695 to 4725, lowers the second component (0.81, 0.62, 0.42, 0.32)
		/// together with the fourth (0.77, 0.49, 0.34, 0.25).
		/// </summary>
		public static PDFPantoneColor PANTONE4695{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4695 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.81f,1,0.77f}}});}}	
		public static PDFPantoneColor PANTONE4705{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4705 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.62f,0.71f,0.49f}}});}}	
		public static PDFPantoneColor PANTONE4715{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4715 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.42f,0.45f,0.34f}}});}}	
		/// <summary>
		/// The class is declared partial, so property names from all its declarations share one
		/// scope. Any new entry must use a name that no other declaration of PDFPantoneColor
		/// already uses.
		/// </summary>
		public static PDFPantoneColor PANTONE4725{get{return new PDFPantoneColor(new PDFSeparationColorSpace{Colorant="PANTONE 4725 C",TintTransform=new PDFType2Function(true){C1=new double[]{0,0.32f,0.35f,0.25f}}});}}
	}
}
