using System;
using System.Drawing.Imaging;

namespace EvreRex.Common.Drawing.Native
{
	/// <summary>
	/// Output of the GDI+ startup.
	/// </summary>
	public struct GdiplusStartupOutput
	{
		/// <summary>
		/// Both fields are pointer-sized and sequential; keep their order so the native side writes
		/// into matching slots.
		/// </summary>
		private IntPtr hook;
		private IntPtr unhook;
	}

	/// <summary>
	/// Opaque pointer definition of an xxxImageAttributes
	/// </summary>
	public struct GpImageAttributes
	{
		/// <summary>
		/// Only one pointer field, so the struct matches pointer size.
		/// </summary>
		private readonly IntPtr nativeImageAttr;
	}

	/// <summary>
	/// Opaque pointer definition of an xxxMatrix
	/// </summary>
	public struct GpMatrix
	{
		private readonly IntPtr nativeMatrix;
	}

	/// <summary>
	/// Opaque pointer definition of an xxxRegion
	/// </summary>
	public struct GpRegion
	{
		private readonly IntPtr nativeRegion;
	}
}
