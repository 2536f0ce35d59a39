using System;
using System.Drawing;
using EvreRex.Common.Environment;

namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// GradientFill
	/// </summary>
	public sealed class GradientFill
	{
		#region enum
		/// <summary>
		/// The numeric values go straight to the native call as its fill mode, so keep LeftToRight
		/// at 0 and TopToBottom at 1.
		/// </summary>
		public enum FillDirection
		{
			LeftToRight,
			TopToBottom
		};
		#endregion enum

		#region fill implementations

		#region FillWM
		/// <summary>
		/// Fill a region with a color gradient on Pocket PC
		/// </summary>
		/// <param name="gr">Graphics</param>
		/// <param name="rc">Rectangle</param>
		/// <param name="startColor">Gradient start color</param>
		/// <param name="endColor">Gradient end color</param>
		/// <param name="fillDir">Fill direction</param>
		public static bool FillWM(Graphics gr, Rectangle rc, Color startColor, Color endColor, FillDirection fillDir)
		{
			// Two corners: top-left in startColor and bottom-right in endColor. The rectangle
			// entry below refers to them by index 0 and 1.
			NativeMethods.TRIVERTEX[] tva = new NativeMethods.TRIVERTEX[] 
			{
				new NativeMethods.TRIVERTEX(rc.X, rc.Y, startColor),
				new NativeMethods.TRIVERTEX(rc.Right, rc.Bottom, endColor)
			};
			NativeMethods.GRADIENT_RECT[] gRect;
			bool retval;
			gRect = new NativeMethods.GRADIENT_RECT[] { new NativeMethods.GRADIENT_RECT(0, 1) };
            // The Graphics object cannot be drawn on until the handle is released.
            IntPtr hdc = gr.GetHdc();
			retval = NativeMethods.GradientFill_WM6(hdc, tva, (uint)tva.Length,
				gRect, (uint)gRect.Length,
				(uint)fillDir);
			gr.ReleaseHdc(hdc);

			return retval;
		}
		#endregion FillWM

		#region FillCE
		/// <summary>
		/// Fill a region with a color gradient on CE
		/// </summary>
		/// <param name="gr">Graphics</param>
		/// <param name="rc">Rectangle</param>
		/// <param name="startColor">Gradient start color</param>
		/// <param name="endColor">Gradient end color</param>
		/// <param name="fillDir">Fill direction</param>
		public static bool FillCE(Graphics gr, Rectangle rc, Color startColor, Color endColor, FillDirection fillDir)
		{
			Color c;
			int R,G,B;
			double percentage;
			int units;
			// Zero height or width gives percentage 0, so a single line in startColor is drawn
			// instead of a ratio from division by zero.
			double heightUnitCount = (double)rc.Height;
			double widthUnitCount = (double)rc.Width;

			Pen p;

			// Loops run up to Height or Width inclusive, so the last line lies on rc.Bottom or
			// rc.Right and gets endColor exactly.
			if (fillDir == FillDirection.TopToBottom)
			{
				//let's draw height(1) lines
				for (units = 0; units <= rc.Height; units++)
				{
					//calc the next color in the gradient
					percentage = heightUnitCount > 0 ? units / heightUnitCount : 0;
					// Example: R going from 0 to 255 over height 4 gives 0.5 at line 2, which
					// truncates to 127.
					R = (int)(startColor.R + ((endColor.R - startColor.R) * (percentage)));
					G = (int)(startColor.G + ((endColor.G - startColor.G) * (percentage)));
					B = (int)(startColor.B + ((endColor.B - startColor.B) * (percentage)));
					// Alpha of both colours is ignored, so every line is opaque.
					c = Color.FromArgb(R, G, B);

					//draw a quick line in the gradient color
					using (p = new Pen(c)) 
					{
						gr.DrawLine(p, rc.X, rc.Y + units, rc.X + rc.Width, rc.Y + units);
					}
				}
			}
			else
			{
				//let's draw width(n) lines
				for (units = 0; units <= rc.Width; units++)
				{
					//calc the next color in the gradient
					percentage = widthUnitCount > 0 ? units / widthUnitCount : 0;
					R = (int)(startColor.R + ((endColor.R - startColor.R) * (percentage)));
					G = (int)(startColor.G + ((endColor.G - startColor.G) * (percentage)));
					B = (int)(startColor.B + ((endColor.B - startColor.B) * (percentage)));
					c = Color.FromArgb(R, G, B);

					//draw a quick line in the gradient color
					using (p = new Pen(c))
					{
						gr.DrawLine(p, rc.X + units, rc.Y, rc.X + units, rc.Y + rc.Height);
					}
				}
			}

			return true;
		}
		#endregion FillCE

		#endregion fill implementations

		#region public methods

		#region Fill
		/// <summary>
		/// Fill a region with a color gradient
		/// </summary>
		/// <param name="gr">Graphics</param>
		/// <param name="rc">Rectangle</param>
		/// <param name="startColor">Gradient start color</param>
		/// <param name="endColor">Gradient end color</param>
		/// <param name="fillDir">Fill direction</param>
		public static bool Fill(Graphics gr, Rectangle rc, Color startColor, Color endColor, FillDirection fillDir)
		{
			//if CE fill gradient manually
			if (EvreRex.Common.Environment.WinCESettings.UseManagedGradient
				|| GdiplusLoader.GetFeatureCheck() == FeatureCheck.NotPresent
				|| System.Environment.OSVersion.Platform != PlatformID.WinCE)
			{
				// Drawn in managed code when the setting forces it, the feature check reports it
				// not present or the system is not Windows CE; otherwise the native call is used.
				FillCE(gr, rc, startColor, endColor, fillDir);
			}
			//if WM fill gradient with native call
			else
			{
				FillWM(gr, rc, startColor, endColor, fillDir);
			}
			// Always true, whatever the chosen routine returned.
			return true;
		}
		#endregion Fill
		
		#endregion public methods
	}
}
