using System;
using System.Runtime.InteropServices;
using System.Drawing;
using System.Drawing.Imaging;
using EvreRex.Common.Drawing.Native;

namespace EvreRex.Common.AlphaImage
{
  /// <summary>
  /// Provides the Bitmap wrapper for GDI+.
  /// </summary>
  /// <remarks>This interface executes on GDI+ definitions on 32-bit bitmaps with alpha blending!</remarks>
  [ComImport,
  InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
  Guid("327ABDAA-072B-11D3-9D7B-0000F81EF32E"),
  ComVisible(true)]
  interface IBitmapImage
  {
    /// <summary>Retrieves the height, in pixels, and the width, in pixels, of this object.</summary>
    /// <param name="size">Receives the size of this object.</param>
    /// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
    int GetSize(out Size size);

    /// <summary>Retrieves information about the pixel format of the pixels specified in this object.</summary>
    /// <param name="pixelFormat">Receives information about the pixel format of the pixels specified in this object.</param>
    /// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
    int GetPixelFormatID(out PixelFormat pixelFormat);

    /// <summary>Locks a rectangular portion of this object and provides a temporary buffer that you can use to read or write the color data.</summary>
    /// <param name="rect">Specifies a rectangle structure that identifies the portion of the image to lock.</param>
    /// <param name="flags">Specifies flags that indicate the action you want to take (read, write, or both) on the image data.</param>
    /// <param name="pixelFormat">Specifies the pixel format of the data returned.</param>
    /// <param name="lockedBitmapData">Specifies a BitmapData structure that is used to return information about the locked image region.</param>
    /// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
    int LockBits(in NativeRect rect, uint flags, PixelFormat pixelFormat, ref BitmapDataInfo lockedBitmapData);

    /// <summary>Unlocks a portion of this object that was previously locked by using the LockBits.</summary>
    /// <param name="lockedBitmapData">Specifies a BitmapData buffer that was passed to the LockBits</param>
    /// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
    int UnlockBits(ref BitmapDataInfo lockedBitmapData);

    /// <summary>Gets the color palette of this object.</summary>
    /// <param name="pPalette">A pointer to a block of memory in which this call stores a ColorPalette object that
    /// receives the palette. To determine the required buffer size, call the IImage::GetPalette method
    /// with the buffer size set to 0.</param>
    /// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
    int GetPalette(out IntPtr pPalette);

    /// <summary>Sets the color palette of this object.</summary>
    /// <param name="pPalette">A pointer to a block of memory containing the new ColorPalette object.</param>
    /// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
    int SetPalette(IntPtr pPalette);
  }
}
