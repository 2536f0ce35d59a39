using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Drawing.Imaging;

/// <summary>
/// Statistics about an open storage or stream object.
/// </summary>
[StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
internal struct StorageStatistics
{
    [MarshalAs(UnmanagedType.LPWStr)]
    public string Name;
    public int Type;
    public long Size;
    public FileTime ModifiedTime;
    public FileTime CreationTime;
    public FileTime AccessTime;
    public int Mode;
    public int LocksSupported;
    public Guid ClassId;
    public int StateBits;
    public int Reserved;
}

/// <summary>
/// Color components as bytes.
/// </summary>
internal struct ColorBytes
{
    /// <summary>
    /// Fields run from blue to alpha, the byte order of a little-endian 32-bit ARGB pixel. Do not
    /// reorder them.
    /// </summary>
    public byte Blue;
    public byte Green;
    public byte Red;
    public byte Alpha;
}

/// <summary>
/// 64-bit file time split into two 32-bit values.
/// </summary>
internal struct FileTime
{
    public int LowDateTime;
    public int HighDateTime;
}

/// <summary>
/// Information about a locked bitmap region.
/// </summary>
internal struct LockedBitmapData
{
    public int Width;
    public int Height;
    public int Stride;
    public PixelFormat PixelFormat;
    public IntPtr Scan0;
    /// <summary>
    /// Never read, but it keeps the trailing slot so the struct size stays unchanged.
    /// </summary>
    private PixelFormat reserved;
}
