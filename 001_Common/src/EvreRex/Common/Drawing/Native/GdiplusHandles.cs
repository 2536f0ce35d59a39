using System;

namespace EvreRex.Common.Drawing.Native
{
	/// <summary>
	/// Opaque pointer definition of a graphics object.
	/// </summary>
	public struct GpGraphics
	{
		internal IntPtr Handle;
		internal GpGraphics(IntPtr handle) { this.Handle = handle; }
	}

	/// <summary>
	/// Opaque pointer definition of a brush.
	/// </summary>
	public struct GpBrush
	{
		internal IntPtr Handle;
		internal GpBrush(IntPtr handle) { this.Handle = handle; }
		public static explicit operator GpHatch(GpBrush brush) { return new GpHatch { Handle = brush.Handle }; }
		public static explicit operator GpTexture(GpBrush brush) { return new GpTexture { Handle = brush.Handle }; }
	}

	/// <summary>
	/// Opaque pointer definition of a hatch brush.
	/// </summary>
	public struct GpHatch
	{
		internal IntPtr Handle;
		public static explicit operator GpBrush(GpHatch hatch) { return new GpBrush(hatch.Handle); }
	}

	/// <summary>
	/// Opaque pointer definition of a texture brush; it is a brush.
	/// </summary>
	public struct GpTexture
	{
		internal IntPtr Handle;
		public static implicit operator GpBrush(GpTexture texture) { return new GpBrush(texture.Handle); }
	}

	/// <summary>
	/// Opaque pointer definition of an image.
	/// </summary>
	public struct GpImage
	{
		internal IntPtr Handle;
	}

	/// <summary>
	/// Opaque pointer definition of a custom line cap.
	/// </summary>
	public struct GpCustomLineCap
	{
		internal IntPtr Handle;
	}

	/// <summary>
	/// Handle of a Windows region.
	/// </summary>
	public struct HRGN
	{
		internal IntPtr Handle;
	}

	/// <summary>
	/// Opaque pointer definition of a path. A class, so that "no path" is null.
	/// </summary>
	public class GpPath
	{
		internal IntPtr Handle;
	}
}
