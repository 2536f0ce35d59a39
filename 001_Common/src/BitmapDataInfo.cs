/*
 * Snapshots the layout of a locked bitmap (its size, row stride, pixel format and first-row
 * address) into a value type whose fields are read and replaced only through paired Get and Set
 * methods.
 */
using System;
using System.Drawing.Imaging;

internal struct BitmapDataInfo
{
    private int Width;
    private int Height;
    private int Stride;
    /// <summary>
    /// The pixel format is kept as its integer value, and GetPixelFormat and SetPixelFormat cast it
    /// back and forth.
    /// </summary>
    private int Format;
    /// <summary>
    /// Only the address is copied; the struct keeps no reference to the source it came from.
    /// </summary>
    private IntPtr Scan0;
    private int Reserved;

    public BitmapDataInfo(LockedBitmapData source)
    {
        Width = source.Width;
        Height = source.Height;
        Stride = source.Stride;
        Scan0 = source.Scan0;
        Format = (int)source.PixelFormat;
        Reserved = 0;
    }

    public int GetWidth()
    {
        return Width;
    }

    public void SetWidth(int width)
    {
        Width = width;
    }

    public int GetHeight()
    {
        return Height;
    }

    public void SetHeight(int height)
    {
        Height = height;
    }

    public int GetStride()
    {
        return Stride;
    }

    public void SetStride(int stride)
    {
        Stride = stride;
    }

    public PixelFormat GetPixelFormat()
    {
        return (PixelFormat)Format;
    }

    public void SetPixelFormat(PixelFormat pixelFormat)
    {
        Format = (int)pixelFormat;
    }

    public IntPtr GetScan0()
    {
        return Scan0;
    }

    public void SetScan0(IntPtr scan0)
    {
        Scan0 = scan0;
    }

    public int GetReserved()
    {
        return Reserved;
    }

    public void SetReserved(int reserved)
    {
        Reserved = reserved;
    }
}
