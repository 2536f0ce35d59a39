/*
 * Supplies ready-made spot colours as static properties of PDFPantoneColor, each of which builds
 * its colour from scratch on every read. A getter creates a PDFType2Function, gives it a
 * four-value C1 array, attaches it as the TintTransform of a new PDFSeparationColorSpace whose
 * Colorant is the spot name, and wraps that space in a new PDFPantoneColor. No state is shared
 * between properties or between two reads of the same property, so a caller may change a returned
 * colour without affecting later reads. The getters need no call order, and the only link between
 * them is the construction pattern they repeat.
 */
#region Imports

using GARSALIX.Components.PDF4NET.Functions;
#endregion
namespace GARSALIX.Components.PDF4NET.Graphics.ColorSpaces
{
	public partial class PDFPantoneColor : PDFSeparationColor  
	{
		/// <summary>
		/// Each read returns a freshly built object, so two reads of PANTONE7475 give two distinct
		/// instances and reference equality between them is false; a caller that wants one shared
		/// instance has to keep it.
		/// </summary>
		public static PDFPantoneColor PANTONE7475 
		{get
		{
			// The function is built before the colour space because the space receives it through
			// TintTransform; every getter in this file passes true to this constructor.
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// In a PDF Type 2 (exponential interpolation) function, C1 is the output at tint 1.0,
			// so this array is the alternate-space colour used for the spot at full strength;
			// every entry in this file lies between 0 and 1.
			tintTransform.C1 =
				new double[] { 0.5, 0, 0.25, 0.3f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			// The colorant string is the separation name written into the PDF, and output devices
			// match it against plate names, so its spelling, spacing and trailing C must stay
			// exactly as written.
			cp.Colorant = "PANTONE 7475 C"; 
			cp.TintTransform = tintTransform; 
			// Colorant and TintTransform are both assigned before the space reaches the
			// PDFPantoneColor constructor, so the colour is complete when it is returned.
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7476 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 1, 0, 0.43f, 0.6f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7476 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7477 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.8f, 0, 0.1f, 0.68f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7477 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		/// <summary>
		/// A new colour is added by copying a whole getter and changing the property name and the
		/// number inside Colorant together; nothing ties the two, so a mismatch still compiles.
		/// </summary>
		public static PDFPantoneColor PANTONE7478 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.18f, 0, 0.14f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7478 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7479 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.55f, 0, 0.5f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7479 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7480 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.6f, 0, 0.5f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7480 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7481 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.6f, 0, 0.55f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7481 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7482 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.8f, 0, 0.75f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7482 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		/// <summary>
		/// Changing a value here affects only colours obtained after the change; objects that
		/// callers already hold keep the array they were built with.
		/// </summary>
		public static PDFPantoneColor PANTONE7483 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.85f, 0, 1, 0.55f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7483 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7484 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 1, 0, 0.85f, 0.5f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7484 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7485 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.06f, 0, 0.1f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7485 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7486 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.2f, 0, 0.3f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7486 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7487 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.3f, 0, 0.45f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7487 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7488 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.43f, 0, 0.6f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7488 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7489 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.6f, 0, 0.8f, 0.07f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7489 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7490 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.45f, 0, 0.8f, 0.35f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7490 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		/// <summary>
		/// This getter follows the same four steps as the rest; a change to the construction
		/// pattern has to be applied to every property in the file to keep the colours consistent.
		/// </summary>
		public static PDFPantoneColor PANTONE7491 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.32f, 0, 1, 0.4f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7491 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7492 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.12f, 0, 0.5f, 0.07f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7492 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7493 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.14f, 0, 0.36f, 0.1f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7493 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7494 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.25f, 0, 0.4f, 0.15f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7494 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7495 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.25f, 0, 0.8f, 0.3f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7495 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7496 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.4f, 0, 1, 0.38f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7496 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7497 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// Among PANTONE7475 to PANTONE7498, this is the only array with a non-zero second
			// entry, 0.3f.
			tintTransform.C1 =
				new double[] { 0.4f, 0.3f, 0.7f, 0.25f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7497 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7498 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0.25f, 0, 1, 0.8f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7498 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7499 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// From PANTONE7499 to PANTONE7533 the first entry is 0 in every array except
			// PANTONE7519's, which is 0.5f.
			tintTransform.C1 =
				new double[] { 0, 0.02f, 0.15f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7499 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7500 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// PANTONE7499 and PANTONE7500 differ only in the last entry, 0 against 0.03f, so the
			// two spots come out identical except for that component.
			tintTransform.C1 =
				new double[] { 0, 0.02f, 0.15f, 0.03f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7500 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7501 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.04f, 0.2f, 0.06f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7501 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7502 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.08f, 0.35f, 0.1f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7502 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7503 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.12f, 0.35f, 0.25f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7503 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7504 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// Under C0 zero and N 1, a tint of 0.4 turns {0, 0.25, 0.45, 0.4} into {0, 0.1, 0.18,
			// 0.16}.
			tintTransform.C1 =
				new double[] { 0, 0.25f, 0.45f, 0.4f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7504 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7505 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.3f, 0.7f, 0.55f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7505 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7506 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.05f, 0.15f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7506 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7507 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.1f, 0.3f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7507 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7508 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.15f, 0.4f, 0.04f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7508 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7509 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.2f, 0.5f, 0.05f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7509 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7510 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// Two-digit fractions such as 0.72f and 0.11f are float literals, so after widening
			// they are close to, but not exactly, those decimals.
			tintTransform.C1 =
				new double[] { 0, 0.3f, 0.72f, 0.11f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7510 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7511 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// The third entry is written as the integer 1 and becomes exactly 1.0, so at full tint
			// that component reaches the top of its range.
			tintTransform.C1 =
				new double[] { 0, 0.45f, 1, 0.25f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7511 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7512 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// PANTONE7511 and PANTONE7512 differ only slightly, 0.45f against 0.46f in the second
			// entry and 0.25f against 0.33f in the last.
			tintTransform.C1 =
				new double[] { 0, 0.46f, 1, 0.33f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7512 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7513 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.18f, 0.28f, 0.03f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7513 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7514 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.24f, 0.38f, 0.05f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7514 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7515 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.35f, 0.5f, 0.12f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7515 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7516 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.52f, 1, 0.35f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7516 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7517 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.6f, 1, 0.44f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7517 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7518 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.4f, 0.55f, 0.6f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7518 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7519 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// This array has a non-zero first entry in the range from PANTONE7499 on; all four of
			// its components are non-zero.
			tintTransform.C1 =
				new double[] { 0.5f, 0.6f, 1, 0.48f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7519 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7520 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// At tint 1.0 the output is this array as written, {0, 0.16f, 0.19f, 0}, and under a
			// linear function with C0 zero, tint 0.5 halves each value to {0, 0.08, 0.095, 0}.
			tintTransform.C1 =
				new double[] { 0, 0.16f, 0.19f, 0 };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7520 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7521 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.25f, 0.2f, 0.1f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7521 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7522 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.4f, 0.3f, 0.16f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7522 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7523 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.4f, 0.35f, 0.2f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7523 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7524 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.55f, 0.6f, 0.27f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7524 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7525 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// PANTONE7524 and PANTONE7525 are built independently, so a reordering of these
			// getters changes nothing, because no property reads another.
			tintTransform.C1 =
				new double[] { 0, 0.45f, 0.5f, 0.3f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7525 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7526 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.65f, 1, 0.35f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7526 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7527 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// Under C0 zero and N 1, a tint of 0.5 maps {0, 0.02, 0.06, 0.07} to {0, 0.01, 0.03,
			// 0.035}, a very light result.
			tintTransform.C1 =
				new double[] { 0, 0.02f, 0.06f, 0.07f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7527 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7528 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.03f, 0.1f, 0.1f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7528 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7529 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.04f, 0.12f, 0.17f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7529 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7530 
		{get
		{
			// Tint 0 yields C0 whatever the exponent is, and this file never sets C0 or N, so the
			// zero-tint colour and the curve shape come from PDFType2Function's own
			// initialization.
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.08f, 0.21f, 0.32f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7530 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7531 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// The last entry rises from 0.07f in PANTONE7527 to 0.5f here and 0.65f in
			// PANTONE7532, while the first entry stays 0 across that run.
			tintTransform.C1 =
				new double[] { 0, 0.1f, 0.27f, 0.5f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7531 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7532 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			tintTransform.C1 =
				new double[] { 0, 0.17f, 0.5f, 0.65f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			cp.Colorant = "PANTONE 7532 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
		public static PDFPantoneColor PANTONE7533 
		{get
		{
			PDFType2Function tintTransform = new PDFType2Function(true); 
			// Under C0 zero and N 1, a tint of 0.2 gives {0, 0.044, 0.17, 0.17}: 0.22 × 0.2 =
			// 0.044 and 0.85 × 0.2 = 0.17 for both of the last two entries.
			tintTransform.C1 =
				new double[] { 0, 0.22f, 0.85f, 0.85f };
			PDFSeparationColorSpace cp = new PDFSeparationColorSpace(); 
			// As with every other property, the number in the colorant string matches the property
			// name, and only this string, not the property name, reaches the PDF.
			cp.Colorant = "PANTONE 7533 C"; 
			cp.TintTransform = tintTransform; 
			return new PDFPantoneColor(cp);
		}}
	};
}
