using System;
using System.Runtime.InteropServices;

namespace EvreRex.Common.Drawing
{
	/// <summary>
	/// Result of a GDI+ call.
	/// </summary>
	public enum GpStatus
	{
		Ok = 0,
		GenericError = 1,
		InvalidParameter = 2,
		OutOfMemory = 3,
		ObjectBusy = 4,
		InsufficientBuffer = 5,
		NotImplemented = 6,
		Win32Error = 7,
		WrongState = 8,
		Aborted = 9,
		FileNotFound = 10,
		ValueOverflow = 11,
		AccessDenied = 12,
		UnknownImageFormat = 13,
		FontFamilyNotFound = 14,
		FontStyleNotFound = 15,
		NotTrueTypeFont = 16,
		UnsupportedGdiplusVersion = 17,
		GdiplusNotInitialized = 18,
		PropertyNotFound = 19,
		PropertyNotSupported = 20
	}

	/// <summary>
	/// Input of the GDI+ startup. A class, so that it reaches the native call as a pointer.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public class GdiplusStartupInput
	{
		public uint GdiplusVersion = 1;
		public IntPtr DebugEventCallback = IntPtr.Zero;
		public int SuppressBackgroundThread = 0;
		public int SuppressExternalCodecs = 0;
	}

	/// <summary>
	/// Integer rectangle of the GDI+ flat API.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct GpRect
	{
		public int X;
		public int Y;
		public int Width;
		public int Height;

		public GpRect(int x, int y, int width, int height)
		{
			this.X = x;
			this.Y = y;
			this.Width = width;
			this.Height = height;
		}
	}

	/// <summary>
	/// Integer point of the GDI+ flat API.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct GpPoint
	{
		public int X;
		public int Y;

		public GpPoint(int x, int y)
		{
			this.X = x;
			this.Y = y;
		}
	}

	/// <summary>
	/// Float point of the GDI+ flat API.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct GpPointF
	{
		public float X;
		public float Y;

		public GpPointF(float x, float y)
		{
			this.X = x;
			this.Y = y;
		}
	}

	/// <summary>
	/// Float rectangle of the GDI+ flat API.
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct GpRectF
	{
		public float X;
		public float Y;
		public float Width;
		public float Height;
	}
}
