/*
 * Holds a native GDI+ custom line cap handle, along with the last non-Ok status returned by calls
 * on it. The finalizer deletes the handle when the object is collected.
 */
namespace EvreRex.Common.Drawing
{
    using EvreRex.Common.Drawing.Native;

    public class CustomLineCap
    {
        #region 字段
        internal GpStatus status;
        internal GpCustomLineCap nativeCap;
        #endregion

        #region 构造方法
        public CustomLineCap()
        {
            this.status = GpStatus.Ok;
        }

        public CustomLineCap(GpCustomLineCap nativeCap, GpStatus status)
        {
            this.status = status;
            this.SetNativeCap(nativeCap);
        }

        /// <summary>
        /// Builds the native cap from optional fill and stroke paths, where a null path is passed
        /// as a null native path, and keeps the creation status.
        /// </summary>
        public CustomLineCap(GraphicsPath fillPath, GraphicsPath strokePath, LineCap baseCap, float baseInset)
        {
            this.nativeCap = default(GpCustomLineCap);
            GpPath fillNativePath = null;
            GpPath strokeNativePath = null;

            if (fillPath != null)
                fillNativePath = fillPath.nativePath;
            if (strokePath != null)
                strokeNativePath = strokePath.nativePath;

            status = GdiPlusNative.GdipCreateCustomLineCap(
                fillNativePath,
                strokeNativePath,
                baseCap,
                baseInset,
                out this.nativeCap);
        }

        /// <summary>
        /// Frees the native cap during finalization; the class has no Dispose method.
        /// </summary>
        ~CustomLineCap()
        {
            GdiPlusNative.GdipDeleteCustomLineCap(this.nativeCap);
        }
        #endregion

        #region 方法
        private void SetNativeCap(GpCustomLineCap handle)
        {
            this.nativeCap = handle;
        }

        /// <summary>
        /// Records only failures. An Ok result is returned without overwriting status, so an
        /// earlier error stays visible.
        /// </summary>
        private GpStatus SetStatus(GpStatus status)
        {
            if (status == GpStatus.Ok)
                return status;

            return this.status = status;
        }

        /// <summary>
        /// Sets the start and end caps for strokes on the native cap and returns the call's status.
        /// </summary>
        public GpStatus SetStrokeCaps(GpLineCap startCap, GpLineCap endCap)
        {
            return this.SetStatus(GdiPlusNative.GdipSetCustomLineCapStrokeCaps(this.nativeCap, startCap, endCap));
        }
        #endregion
    }
}
