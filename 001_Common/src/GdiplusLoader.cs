using System;
using System.Runtime.InteropServices;

using EvreRex.Common.Drawing;
using EvreRex.Common.Drawing.Native;

/// <summary>
/// Starts and shuts down GDI+ and remembers whether the library is available.
/// </summary>
internal sealed class GdiplusLoader
{
    private static FeatureCheck featureCheck;

    [DllImport("gdiplus", EntryPoint = "GdiplusStartup")]
    internal static extern GpStatus GdiplusStartup(out IntPtr token, GdiplusStartupInput input, out GdiplusStartupOutput output);

    [DllImport("gdiplus", EntryPoint = "GdiplusShutdown")]
    internal static extern void GdiplusShutdown(IntPtr token);

    public static FeatureCheck GetFeatureCheck()
    {
        return featureCheck;
    }

    public static void SetFeatureCheck(FeatureCheck value)
    {
        featureCheck = value;
    }

    internal static GpStatus StartupGdiplus(out IntPtr token, GdiplusStartupInput input, out GdiplusStartupOutput output)
    {
        GpStatus status;
        // Startup is tried while availability is still unknown or known to be present; once marked
        // NotPresent it returns FileNotFound without calling into the library.
        if (GetFeatureCheck() == default(FeatureCheck) || GetFeatureCheck() == FeatureCheck.Present)
        {
            try
            {
                status = GdiplusStartup(out token, input, out output);
            }
            catch (MissingMethodException)
            {
                // A MissingMethodException means the gdiplus entry point could not be bound, so
                // the library is recorded as absent and later calls skip it.
                SetFeatureCheck(FeatureCheck.NotPresent);
                token = IntPtr.Zero;
                output = default(GdiplusStartupOutput);
                status = GpStatus.FileNotFound;
            }
        }
        else
        {
            token = IntPtr.Zero;
            output = default(GdiplusStartupOutput);
            return GpStatus.FileNotFound;
        }
        return status;
    }

    internal static void ShutdownGdiplus(IntPtr token)
    {
        // Shutdown is skipped when the library is known to be absent, since calling it would throw
        // again. Off CE, gdiplus is libgdiplus, which System.Drawing shares and which does not count
        // its startups: shutting it down ends all drawing (and aborts the process on exit).
        if (GetFeatureCheck() == FeatureCheck.NotPresent || Environment.OSVersion.Platform != PlatformID.WinCE)
        {
            return;
        }
        try
        {
            GdiplusShutdown(token);
        }
        catch (MissingMethodException)
        {
            SetFeatureCheck(FeatureCheck.NotPresent);
        }
    }
}
