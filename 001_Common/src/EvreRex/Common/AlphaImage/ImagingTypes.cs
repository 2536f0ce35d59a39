using System;
using System.Drawing;
using System.Runtime.InteropServices;

namespace EvreRex.Common.AlphaImage
{
	/// <summary>
	/// A rectangle by its edges, as the Windows CE imaging API takes it.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct NativeRect
	{
		public int Left;
		public int Top;
		public int Right;
		public int Bottom;

		public NativeRect(Rectangle rectangle)
		{
			this.Left = rectangle.Left;
			this.Top = rectangle.Top;
			this.Right = rectangle.Right;
			this.Bottom = rectangle.Bottom;
		}
	}

	/// <summary>
	/// Who frees the buffer an image is created from.
	/// </summary>
	public enum BufferOptions
	{
		BufferDisposalFlagNone = 0,
		BufferDisposalFlagGlobalFree = 1,
		BufferDisposalFlagLocalFree = 2
	}

	/// <summary>
	/// Image attribute flags.
	/// </summary>
	[Flags]
	public enum ImageFlags : uint
	{
		None = 0
	}

	/// <summary>
	/// Hints on how a new bitmap will be used.
	/// </summary>
	[Flags]
	public enum BitmapHints : uint
	{
		None = 0
	}

	/// <summary>
	/// Options of an image decoder.
	/// </summary>
	[Flags]
	public enum ImageDecoderFlags : uint
	{
		None = 0
	}

	/// <summary>
	/// Receives image data from a decoder or an image; only passed through here.
	/// </summary>
	[ComImport, Guid("327ABDAE-072B-11D3-9D7B-0000F81EF32E"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	interface IImageSink
	{
	}

	/// <summary>
	/// An image decoder; only passed through here.
	/// </summary>
	[ComImport, Guid("327ABDAD-072B-11D3-9D7B-0000F81EF32E"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	interface IImageDecoder
	{
	}
}
