/*
 * Image description for interop marshaling: raw format GUID, pixel format, size, tile size,
 * resolution and flags, in sequential struct layout.
 */
using System;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

[CLSCompliant(false)]
internal struct ImageInfo
{
	[MarshalAs(UnmanagedType.Struct)]
	public Guid RawDataFormat;
	public PixelFormat PixelFormat;
	public uint Width;
	public uint Height;
	public uint TileWidth;
	public uint TileHeight;
	public double HorizontalDpi;
	public double VerticalDpi;
	public uint Flags;
}
