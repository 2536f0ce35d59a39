using Status = EvreRex.Common.Drawing.GpStatus;

using EvreRex.Common.Drawing;
using EvreRex.Common.Drawing.Native;

using System.Drawing;

internal sealed class HatchBrush : BrushPlus
{
    public HatchBrush(HatchStyleKind hatchStyle, Color foreColor, Color backColor)
    {
        GpHatch brush;
        // The native call's status is kept in lastResult rather than passed to SetStatus, so a
        // failed creation does not go through the usual status handling here.
        lastResult = GdiPlusNative.GdipCreateHatchBrush(
            hatchStyle, foreColor.ToArgb(), backColor.ToArgb(), out brush);
        SetNativeBrush((GpBrush)brush);
    }

    private Status GetForegroundColor(out Color color)
    {
        int col;
        Status st = SetStatus(GdiPlusNative.GdipGetHatchForegroundColor(
            (GpHatch)nativeBrush, out col));
        // Color.FromArgb keeps the alpha byte, so a translucent hatch color comes back with its
        // alpha intact.
        color = Color.FromArgb(col);
        return st;
    }

    private Status GetBackgroundColor(out Color color)
    {
        int col;
        Status st = SetStatus(GdiPlusNative.GdipGetHatchBackgroundColor(
            (GpHatch)nativeBrush, out col));
        color = Color.FromArgb(col);
        return st;
    }

    HatchStyleKind GetHatchStyle()
    {
        HatchStyleKind hs;
        SetStatus(GdiPlusNative.GdipGetHatchStyle((GpHatch)nativeBrush, out hs));
        return hs;
    }
}
