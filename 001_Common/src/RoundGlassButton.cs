using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Drawing.Drawing2D;

/// <summary>
/// Copies screen pixels through native BitBlt calls.
/// </summary>
internal sealed class ScreenCapture
{
    [DllImport("Coredll.dll", EntryPoint = "BitBlt")]
    public static extern int BitBlt(
        IntPtr hdcDest, // handle to destination device context
        int nXDest, // x-coordinate of destination rectangle's upper-left 
        // corner
        int nYDest, // y-coordinate of destination rectangle's upper-left 
        // corner
        int nWidth, // width of destination rectangle
        int nHeight, // height of destination rectangle
        IntPtr hdcSrc, // handle to source device context
        int nXSrc, // x-coordinate of source rectangle's upper-left 
        // corner
        int nYSrc, // y-coordinate of source rectangle's upper-left 
        // corner
        UInt32 dwRop // raster operation code
        );

     [DllImport("gdi32.dll", EntryPoint = "BitBlt", CallingConvention = CallingConvention.Winapi)]
     public static extern int BitBltGdi(
        IntPtr hdcDest, // handle to destination device context
        int nXDest, // x-coordinate of destination rectangle's upper-left 
        // corner
        int nYDest, // y-coordinate of destination rectangle's upper-left 
        // corner
        int nWidth, // width of destination rectangle
        int nHeight, // height of destination rectangle
        IntPtr hdcSrc, // handle to source device context
        int nXSrc, // x-coordinate of source rectangle's upper-left 
        // corner
        int nYSrc, // y-coordinate of source rectangle's upper-left 
        // corner
        UInt32 dwRop // raster operation code
        );

    /// <summary>
    /// Вызывает нужную функцию WinAPI BitBlt в зависимости от версии ОС.
    /// </summary>
    /// <returns>Зависит от вызываемой функции.</returns>
    public static int BitBltPlatform(
        IntPtr hdcDest,
        int nXDest,
        int nYDest,
        int nWidth,
        int nHeight,
        IntPtr hdcSrc,
        int nXSrc,
        int nYSrc,
        UInt32 dwRop)
    {
        // Windows CE exports BitBlt from coredll.dll, and desktop Windows exports it from
        // gdi32.dll.
        if (Environment.OSVersion.Platform == PlatformID.WinCE)
        {
            return BitBlt(
                hdcDest, nXDest, nYDest, nWidth, nHeight,
                hdcSrc, nXSrc, nYSrc,
                dwRop);
        }
        else
        {
            return BitBltGdi(
                hdcDest, nXDest, nYDest, nWidth, nHeight,
                hdcSrc, nXSrc, nYSrc,
                dwRop);
        }
    }

    public static Bitmap CaptureScreenBitmap(Graphics g, Rectangle src)
    {
        // Uses 24 bits per pixel because ApplyVignette locks and indexes the image as 3 bytes per
        // pixel.
        Bitmap bitmap = new Bitmap(src.Width, src.Height, PixelFormat.Format24bppRgb);
        using (Graphics gDst = Graphics.FromImage(bitmap))
        {
            IntPtr DestptrDst = gDst.GetHdc();
            IntPtr hDC = g.GetHdc();
            // 0xCC0020 is SRCCOPY, a straight copy of the source rectangle to the destination
            // origin.
            BitBltPlatform(DestptrDst, 0, 0, src.Width, src.Height, hDC, src.Left, src.Top, 0xCC0020);
            // Both device contexts must be released before either Graphics or the bitmap is used
            // again.
            gDst.ReleaseHdc(DestptrDst);
            g.ReleaseHdc(hDC);
        }

        return bitmap;
    }

    [DllImport("coredll.dll")]
    public static extern IntPtr GetDC(IntPtr hWnd);
}

internal sealed class VignetteRenderer
{
    /// <summary>
    /// Reads back what is already drawn in rect, tints it, and paints it over the same place.
    /// </summary>
    public static void CaptureVignette(Graphics g, Rectangle rect, Color toCenterColor, Color withToEdgeColor)
    {
        using (var bitmap = ScreenCapture.CaptureScreenBitmap(g, rect))
        {
            ApplyVignette(bitmap, toCenterColor, withToEdgeColor);
            g.DrawImage(bitmap, rect.Left, rect.Top);
        }
    }

    /// <summary>
    /// Works on a copy of rect, so pixels outside rect are never tinted; the tinted copy is drawn
    /// back over rect.
    /// </summary>
    public static void DrawVignetteRegion(Bitmap bitmap, Rectangle rect, Color toCenterColor, Color withToEdgeColor)
    {
        var rect1 = new Rectangle(0, 0, rect.Width, rect.Height);
        using (var bitmap1 = new Bitmap(rect1.Width, rect1.Height))
        {
            using (var g1 = Graphics.FromImage(bitmap1))
            {
                g1.DrawImage(bitmap, rect1, rect, GraphicsUnit.Pixel);
            }
            ApplyVignette(bitmap1, toCenterColor, withToEdgeColor);
            using (var g = Graphics.FromImage(bitmap))
                g.DrawImage(bitmap1, rect.Left, rect.Top);
        }
    }

    public static void ApplyVignette(Bitmap Bitmap, Color toCenterColor, Color withToEdgeColor)
    {
        BitmapData data = Bitmap.LockBits(new Rectangle(0, 0, Bitmap.Width, Bitmap.Height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

        IntPtr Scan0 = data.Scan0;
        // Rows can be padded, so the buffer size and the indexing use Stride, not Width * 3.
        int Length = data.Stride * data.Height;
        byte[] bits = new byte[Length];
        Marshal.Copy(Scan0, bits, 0, Length);

        int xCenter = Bitmap.Width / 2;
        int yCenter = Bitmap.Height / 2;

        for (int y = 0; y < Bitmap.Height; y++)
            for (int x = 0; x < Bitmap.Width; x++)
            {
                // Pixels are stored in B, G, R byte order.
                int i = y * data.Stride + x * 3;

                // Coordinates are offset by one, so the exact centre is pixel (xCenter - 1,
                // yCenter - 1).
                double distanceToCenter = FindLength(x + 1, y + 1, xCenter, yCenter);

                // Distances are scaled to the horizontal radius, so only pixels inside the
                // inscribed ellipse change; corners keep their colour.
                if (distanceToCenter > xCenter)
                    continue;

                if (distanceToCenter == 0)
                {
                    bits[i] = toCenterColor.B;
                    bits[i + 1] = toCenterColor.G;
                    bits[i + 2] = toCenterColor.R;
                    continue;
                }     

                Color color;
                // Transparent as the edge colour means blend toward each pixel's own colour
                // instead of a fixed colour.
                if (withToEdgeColor == Color.Transparent) 
                {
                    Color pixel = Color.FromArgb(bits[i + 2], bits[i + 1], bits[i]);
                    // The ratio runs from 0 at the centre to 1 at the ellipse edge.
                    color = FindMiddleColor(pixel, toCenterColor, distanceToCenter / xCenter);                    
                }
                else 
                { 
                    color = FindMiddleColor(withToEdgeColor, toCenterColor, distanceToCenter / xCenter);
                }

                bits[i] = color.B;
                bits[i + 1] = color.G;
                bits[i + 2] = color.R;
            }

        Marshal.Copy(bits, 0, Scan0, Length);
        Bitmap.UnlockBits(data);
    }

    /// <summary>
    /// Divides the y offset by height/width, which turns the ellipse into a circle of radius x2.
    /// For a 100x50 image, aspectRatio is 0.5, so a vertical offset of 25 counts as 50.
    /// </summary>
    private static double FindLength(int x1, int y1, int x2, int y2)
    {
        double aspectRatio = (float)y2 / (float)x2;
        return Math.Sqrt((x1 - x2) * (x1 - x2) + (y1 - y2) / aspectRatio * ((y1 - y2) / aspectRatio));
    }

    /// <summary>
    /// Linear blend: between 0 gives color2 and 1 gives color1. For example, R 200 toward R 100 at
    /// 0.5 gives 150.
    /// </summary>
    private static Color FindMiddleColor(Color color1, Color color2, double between)
    {
        byte blue = (byte)(color2.B + ((color1.B - color2.B) * between));
        byte red = (byte)(color2.R + ((color1.R - color2.R) * between));
        byte green = (byte)(color2.G + ((color1.G - color2.G) * between));
        return Color.FromArgb(red, green, blue);
    }
}
