/*
 * Draws bitmaps with one constant alpha onto a Graphics surface, and also offers a few small
 * bitmap helpers. DrawAlpha picks a route. Full opacity is a plain draw. Off Windows CE it
 * rewrites the pixels in managed code. On Windows CE it uses either the coredll AlphaBlend call or
 * the BeeAlphaBlend3 export of EvreRex.Common.dll. The static hasAlphaBlend flag is shared between
 * calls: once it is set, every later CE call skips AlphaBlend and goes straight to the DLL route.
 * GetError turns the DLL's packed error value into a message.
 */
namespace EvreRex.Common.Drawing
{
    using EvreRex.Common.Environment;
    using System;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Runtime.InteropServices;
    using System.Text;


    public static class BmGraphics
    {
        #region 字段
        /// <summary>
        /// Set to true when AlphaBlend throws MissingMethodException. DrawAlpha returns it and uses
        /// it to send later Windows CE calls to DrawAlphaByDLL.
        /// </summary>
        private static bool hasAlphaBlend;
        #endregion

        #region Native方法
        [DllImport("coredll", SetLastError = true)]
        private static extern int GetLastError();

        [DllImport("coredll.dll")]
        private static extern int BitBlt(
          IntPtr hdcDest,   // handle to destination device context
          int nXDest,   // x-coord of destination rectangle's upper-left
                        // corner
          int nYDest,   // y-coord of destination rectangle's upper-left
                        // corner
          int nWidth,   // width of destination rectangle
          int nHeight,  // height of destination rectangle
          IntPtr hdcSrc,    // handle to source device context
          int nXSrc,    // x-coordinate of source rectangle's upper-left
                        // corner
          int nYSrc,    // y-coordinate of source rectangle's upper-left
                        // corner
          uint dwRop    // raster operation code 
          );

        /// <remarks>May be cause the error under CE 4.2/5.0, because not found the function</remarks>
        [DllImport("coredll.dll")]
        private static extern bool AlphaBlend(
                    IntPtr hdcDest,     //destination DC
                    int nXOriginDest,   //x = upper-left corner of dest. rect.
                    int nYOriginDest,   //y = upper-left corner of dest. rect.
                    int nWidthDest,     //destination rectangle width
                    int nHeightDest,    //destination rectangle height
                    IntPtr hDCSrc,     //source DC
                    int nXOriginSrc,    //x = upper-left corner of source rect.
                    int nYOriginSrc,    //y = upper-left corner of source rect.
                    int nWidthSrc,      //source rectangle width
                    int nHeightSrc,     //source rectangle height
                    BlendFunction blendFunction  //alpha-blending function
                    );

        [DllImport("coredll.dll")]
        private static extern bool DeleteObject(IntPtr hObject);

        #region EvreRex.Common.DLL
        [DllImport("EvreRex.Common.dll", SetLastError = true)]
        static extern bool BeeAlphaBlend3(IntPtr hdc, IntPtr hBitmap, int x, int y, byte alpha);

        [DllImport("EvreRex.Common.dll", SetLastError = true)]
        static extern void BeeSolidAlphaPaint(IntPtr anImage, int aForeColor, byte nOpacityPercent);
        #endregion
        #endregion
        #region 方法
        /// <summary>
        /// Draws image at (x, y) with transparency used as a constant alpha: 0 draws nothing and
        /// 255 draws the image opaque. The return value is the hasAlphaBlend flag after the call,
        /// not a success result; failures show up as exceptions.
        /// </summary>
        public static bool DrawAlpha(Graphics graphics, Bitmap image, Byte transparency, Int32 x, Int32 y)
        {
            // Built from transparency for the AlphaBlend call further down; the early-return paths
            // do not use it.
            var blendFunction = new BlendFunction(0, 0, transparency, 0);
            if (transparency == 0) return hasAlphaBlend;
            if (transparency == 255)
            {
                graphics.DrawImage(image, x, y);
                return hasAlphaBlend;
            }

            if (System.Environment.OSVersion.Platform != PlatformID.WinCE)
            {
                DrawAtNotWinCE(graphics, image, x, y, transparency);
                return hasAlphaBlend;
            }

            // The DLL route is taken when an earlier call found AlphaBlend missing, or when the
            // WinCESettings switch asks for the library.
            if (hasAlphaBlend || WinCESettings.UseAlphaBlendLibrary)
            {
                DrawAlphaByDLL(graphics, image, transparency, x, y);

                return hasAlphaBlend;
            }

            // Both device contexts are held while AlphaBlend runs; the finally block releases
            // whichever handle is still non-zero.
            using (var imageGraphics = Graphics.FromImage(image))
            {
                var destDC = graphics.GetHdc();
                var srcDC = imageGraphics.GetHdc();
                try
                {
                    bool ret = AlphaBlend(destDC, x, y, image.Width, image.Height, srcDC, 0, 0, image.Width, image.Height, blendFunction);
                    if (!ret)
                    {
                        GetLastError();
                        throw new System.Exception("透明绘画出错：Win32:" + GetLastError());
                    }
                }
                catch (MissingMethodException)
                {
                    // AlphaBlend is not available here. Both DCs are released first because
                    // DrawAlphaByDLL takes its own DC from graphics. They are zeroed so the
                    // finally block does not release them a second time, and the fallback is
                    // remembered in hasAlphaBlend.
                    imageGraphics.ReleaseHdc(srcDC);
                    srcDC = IntPtr.Zero;
                    graphics.ReleaseHdc(destDC);
                    destDC = IntPtr.Zero;
                    hasAlphaBlend = true;
                    DrawAlphaByDLL(graphics, image, transparency, x, y);
                }
                finally
                {
                    if (!IntPtr.Zero.Equals(srcDC))
                    {
                        imageGraphics.ReleaseHdc(srcDC);
                        srcDC = IntPtr.Zero;
                    }
                    if (!IntPtr.Zero.Equals(destDC))
                    {
                        graphics.ReleaseHdc(destDC);
                        destDC = IntPtr.Zero;
                    }
                }
            }

            return hasAlphaBlend;
        }

        /// <summary>
        /// Copies image into a 32bpp ARGB bitmap and overwrites each pixel's alpha byte with
        /// transparency, so any per-pixel alpha in the source is lost, then draws the copy. For a
        /// 2x1 image the buffer has 8 bytes, and bytes 3 and 7 are set.
        /// </summary>
        private static void DrawAtNotWinCE(Graphics graphics, Bitmap image, Int32 x, Int32 y, Byte transparency)
        {
            Bitmap tempBmp = new Bitmap(image.Width, image.Height, PixelFormat.Format32bppArgb);
            try
            {
                using (Graphics g = Graphics.FromImage(tempBmp))
                {
                    g.DrawImage(image, 0, 0);
                }

                Rectangle rect = new Rectangle(0, 0, tempBmp.Width, tempBmp.Height);
                BitmapData data = tempBmp.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
                IntPtr pNative = data.Scan0;
                // At 4 bytes per pixel, width*height*4 is the byte count copied out of and back
                // into the locked buffer.
                int ByteTotal = tempBmp.Width * tempBmp.Height * 4;
                byte[] cdst = new byte[ByteTotal];
                Marshal.Copy(pNative, cdst, 0, ByteTotal);
                // The loop starts at 3 because the alpha byte is the fourth byte of each pixel in
                // Format32bppArgb memory order.
                for (int i = 3; i < cdst.Length; i += 4)
                {
                    cdst[i] = transparency;
                }
                Marshal.Copy(cdst, 0, pNative, ByteTotal);
                // Must be unlocked before the bitmap is drawn; the finally block disposes tempBmp
                // on every path.
                tempBmp.UnlockBits(data);

                graphics.DrawImage(tempBmp, x, y);
                return;
            }
            finally
            {
                tempBmp.Dispose();
            }
            
        }


        /// <summary>
        /// Draws through the BeeAlphaBlend3 export using an HBITMAP made from image. The DLL's
        /// alpha argument is inverted, so transparency 200 is passed as 55. The HBITMAP is deleted
        /// and the DC released on every path.
        /// </summary>
        static void DrawAlphaByDLL(System.Drawing.Graphics graphics, System.Drawing.Bitmap image, byte transparency, int x, int y)
        {
            var destDC = graphics.GetHdc();
            var bmpDC = IntPtr.Zero;
            try
            {
                bmpDC = image.GetHbitmap();
                if (!BeeAlphaBlend3(destDC, bmpDC, x, y, (byte)(255 - transparency)))
                {
                    var dllError = Marshal.GetLastWin32Error();
                    int dllErrorCode, exceptionCount;
                    var errorMsg = GetError(dllError, out dllErrorCode, out exceptionCount);

                    // Deleted and zeroed here so the finally block does not delete the same handle
                    // again.
                    if (bmpDC != IntPtr.Zero) { DeleteObject(bmpDC); bmpDC = IntPtr.Zero; }
                    throw new Exception("透明绘画出错：BeeAlphaBlend3," + errorMsg + "Win32:");
                }
            }
            catch (System.MissingMethodException ex)
            {
                // A missing DLL or export is rethrown with a note that EvreRex.Common.dll must be
                // placed in the ROM image.
                if (bmpDC != IntPtr.Zero) { DeleteObject(bmpDC); bmpDC = IntPtr.Zero; }

                // A MissingMethodException here means EvreRex.Common.dll or its export could not
                // be loaded on the device.
                throw new System.MissingMethodException(ex.Message + "需要复制EvreRex.Common.dll到ROM映像中。");
            }
            finally
            {
                if (bmpDC != IntPtr.Zero) { DeleteObject(bmpDC); bmpDC = IntPtr.Zero; }
                graphics.ReleaseHdc(destDC);
            }
        }

        /// <summary>
        /// Splits the DLL's packed last-error value. The high 16 bits pick the message text and the
        /// low 16 bits are a count. For example, 0x00030005 gives dllErrorCode 3 and exceptionCount
        /// 5; codes outside 1–8 get the default text.
        /// </summary>
        private static string GetError(int win32ErrorCode, out int dllErrorCode, out int exceptionCount)
        {
            exceptionCount = win32ErrorCode & 0xffff;
            // The int is widened to long and masked with a long constant, so a set top bit gives a
            // value from 0 to 65535 after the shift, not a negative one.
            dllErrorCode = (int)((win32ErrorCode & 0xffff0000L) >> 0x10);

            var sb = new StringBuilder("DLL返回错误，");
            switch (dllErrorCode)
            {
                case 1:
                    sb.Append("参数或权限错误");
                    break;
                case 2:
                    sb.Append("内存访问错误");
                    break;
                case 3:
                    sb.Append("IOCTRL错误");
                    break;
                case 4:
                    sb.Append("虚地址分配错误");
                    break;
                case 5:
                    sb.Append("物理地址映射错误");
                    break;
                case 6:
                    sb.Append("实地址分配错误");
                    break;
                case 7:
                    sb.Append("内存更新错误");
                    break;
                case 8:
                    sb.Append("硬件不支持");
                    break;
                default:
                    sb.Append("未知错误");
                    break;
            }

            sb.Append("，ErrorCode:");
            sb.Append(win32ErrorCode.ToString());
            sb.Append("，ExceptionCount:");
            sb.Append(exceptionCount.ToString());
            sb.Append("。");

            return sb.ToString();
        }

        /// <summary>
        /// Blends aForeColor over anImage at nOpacityPercent, which must be 0–100 or an
        /// ArgumentException is thrown. 0 leaves the image unchanged, 100 fills it solidly, and
        /// values in between call BeeSolidAlphaPaint on Windows CE only.
        /// </summary>
        public static void SolidAlphaPaint(Bitmap anImage, Color aForeColor, Int32 nOpacityPercent)
        {
            if ((nOpacityPercent < 0) || (nOpacityPercent > 100)) throw new System.ArgumentException("Disp: nOpacityPercent");
            if (anImage == null) throw new System.ArgumentException("SolidAlphaPaint:不能为空");

            if (nOpacityPercent == 0) return;
            if (nOpacityPercent == 100)
            {
                using (Graphics g = Graphics.FromImage(anImage))
                {
                    g.Clear(aForeColor);
                }
                return;
            }

            if (System.Environment.OSVersion.Platform == PlatformID.WinCE)
            {
                // The native call gets an HBITMAP from GetHbitmap, which is deleted afterwards.
                // The percent is scaled to 0–255; for example, 50 becomes Math.Round(127.5) = 128.
                IntPtr hBitmap = anImage.GetHbitmap();
                BeeSolidAlphaPaint(hBitmap, aForeColor.ToArgb(), (byte)Math.Round(nOpacityPercent / 100.0 * 255));
                DeleteObject(hBitmap);
            }

        }

        /// <summary>
        /// Returns the same instance when the size already matches; otherwise it returns a new
        /// 24bpp bitmap that the caller owns, and the scaled copy has no alpha.
        /// </summary>
        public static Bitmap ResizeBitmap(Bitmap bitmap, Size size)
        {
            if (bitmap.Width == size.Width && bitmap.Height == size.Height)
                return bitmap;

            Bitmap b = new Bitmap(size.Width, size.Height, PixelFormat.Format24bppRgb);

            Graphics g = Graphics.FromImage(b);
            g.DrawImage(bitmap,
                        new Rectangle(0, 0, size.Width, size.Height),
                        new Rectangle(0, 0, bitmap.Width, bitmap.Height),
                        GraphicsUnit.Pixel);
            g.Dispose();

            return b;
        }
        /// <summary>
        /// Copies an nWidth x nHeight block from the top-left of hdcSrc to the top-left of hdcDest.
        /// Returns BitBlt's result, which is nonzero on success.
        /// </summary>
        public static int CloneImage(IntPtr hdcDest, int nWidth, int nHeight, IntPtr hdcSrc)
        {
            int xDest = 0; int yDest = 0;
            int xSrc = 0; int ySrc = 0;
            // SRCCOPY
            const uint SCr = 0x00CC0020;
            return BitBlt(hdcDest, xDest, yDest, nWidth, nHeight, hdcSrc, xSrc, ySrc, SCr);
        }
        #endregion
    }
}
