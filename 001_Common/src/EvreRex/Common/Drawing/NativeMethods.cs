using System;
using System.Drawing;
using System.Runtime.InteropServices;

namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// How AlphaBlend combines source and destination: SourceConstantAlpha is the opacity, 0 to
	/// 255, applied to the whole source.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct BlendFunction
	{
		public byte BlendOp;
		public byte BlendFlags;
		public byte SourceConstantAlpha;
		public byte AlphaFormat;

		public BlendFunction(byte blendOp, byte blendFlags, byte sourceConstantAlpha, byte alphaFormat)
		{
			this.BlendOp = blendOp;
			this.BlendFlags = blendFlags;
			this.SourceConstantAlpha = sourceConstantAlpha;
			this.AlphaFormat = alphaFormat;
		}
	}

	/// <summary>
	/// The Windows CE GradientFill call and its structures.
	/// </summary>
	internal static class NativeMethods
	{
		/// <summary>
		/// A corner of the gradient with its colour; each channel is 16-bit, the 8-bit value in
		/// the high byte.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		public struct TRIVERTEX
		{
			public int x;
			public int y;
			public ushort Red;
			public ushort Green;
			public ushort Blue;
			public ushort Alpha;

			public TRIVERTEX(int x, int y, Color color)
			{
				this.x = x;
				this.y = y;
				this.Red = (ushort)(color.R << 8);
				this.Green = (ushort)(color.G << 8);
				this.Blue = (ushort)(color.B << 8);
				this.Alpha = (ushort)(color.A << 8);
			}
		}

		/// <summary>
		/// The rectangle between two TRIVERTEX entries, by their indexes.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		public struct GRADIENT_RECT
		{
			public uint UpperLeft;
			public uint LowerRight;

			public GRADIENT_RECT(uint upperLeft, uint lowerRight)
			{
				this.UpperLeft = upperLeft;
				this.LowerRight = lowerRight;
			}
		}

		/// <summary>
		/// Fills rectangles with gradients; mode 0 runs left to right, 1 top to bottom.
		/// </summary>
		[DllImport("coredll.dll", EntryPoint = "GradientFill")]
		public static extern bool GradientFill_WM6(IntPtr hdc, TRIVERTEX[] pVertex, uint dwNumVertex, GRADIENT_RECT[] pMesh, uint dwNumMesh, uint dwMode);
	}
}
