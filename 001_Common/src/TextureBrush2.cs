using System;
using EvreRex.Common.Drawing;
using EvreRex.Common.Drawing.Native;

/// <summary>
/// Texture brush.
/// </summary>
internal sealed class TextureBrush2 : BrushPlus
{
    #region Constructors

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    public TextureBrush2() { }

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    /// <param name="texture">The texture.</param>
    /// <param name="wrapMode">The wrap mode.</param>
    public TextureBrush2(ImagePlus texture, Matrix2 wrapMode)
    {
        // Wraps a native GDI+ texture brush. Each constructor stores the native status in
        // lastResult instead of throwing, so callers check lastResult after construction.
        GpTexture texture2;
        GpRectF rect;
        Unit pageUnit;

        // Takes the whole image bounds as the source rectangle; wrapMode is passed to the
        // native call here.
        texture.GetBounds(out rect, out pageUnit);
        // No image attributes are passed, so the image is used without colour adjustments.
        lastResult = GdiPlusNative.GdipCreateTexture2(texture.nativeImage, wrapMode, rect.X, rect.Y, rect.Width, rect.Height, out texture2);
        SetNativeBrush(texture2);
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    /// <param name="image">The image.</param>
    /// <param name="srcRect">The source rectangle.</param>
    /// <param name="imageAttribute">The image attribute.</param>
    private TextureBrush2(ImagePlus image, GpRect srcRect, ImageAttributesPlus imageAttribute)
    {
        GpTexture texture;
        // This is the integer-rectangle variant; a null imageAttribute falls back to empty
        // attributes.
        lastResult = GdiPlusNative.GdipCreateTextureIAI(image.nativeImage,
            imageAttribute == null ? new GpImageAttributes() : imageAttribute.nativeImageAttributes,
            srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height, out texture);
        SetNativeBrush(texture);
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    /// <param name="image">The image.</param>
    /// <param name="srcRect">The source rectangle.</param>
    /// <param name="imageAttribute">The image attribute.</param>
    public TextureBrush2(ImagePlus image, GpRectF srcRect, ImageAttributesPlus imageAttribute)
    {
        GpTexture texture;
        // This is the float-rectangle variant of the same call, with the same null fallback for
        // imageAttribute.
        lastResult = GdiPlusNative.GdipCreateTextureIA(image.nativeImage,
            imageAttribute == null ? new GpImageAttributes() : imageAttribute.nativeImageAttributes,
            srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height, out texture);
        SetNativeBrush(texture);
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    /// <param name="image">The image.</param>
    /// <param name="wrapMode">The wrap mode.</param>
    /// <param name="srcRect">The source rectangle.</param>
    private TextureBrush2(ImagePlus image, Matrix2 wrapMode, GpRect srcRect)
    {
        GpTexture texture;
        // Takes a wrap mode instead of image attributes; the source rectangle is in integer
        // pixels.
        lastResult = GdiPlusNative.GdipCreateTexture2I(image.nativeImage, wrapMode, srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height, out texture);
        SetNativeBrush(texture);
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    /// <param name="image">The image.</param>
    /// <param name="wrapMode">The wrap mode.</param>
    /// <param name="srcRect">The source rectangle.</param>
    private TextureBrush2(ImagePlus image, Matrix2 wrapMode, GpRectF srcRect)
    {
        GpTexture texture;
        lastResult = GdiPlusNative.GdipCreateTexture2(image.nativeImage, wrapMode, srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height, out texture);
        SetNativeBrush(texture);
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    /// <param name="image">The image.</param>
    /// <param name="wrapMode">The wrap mode.</param>
    /// <param name="dstX">The DST X.</param>
    /// <param name="dstY">The DST Y.</param>
    /// <param name="dstWidth">Width of the DST.</param>
    /// <param name="dstHeight">Height of the DST.</param>
    private TextureBrush2(ImagePlus image, Matrix2 wrapMode, Int32 dstX, Int32 dstY, Int32 dstWidth, Int32 dstHeight)
    {
        GpTexture texture;
        // The dst values go straight to the native call as the source rectangle, just like srcRect
        // in the overload above.
        lastResult = GdiPlusNative.GdipCreateTexture2I(image.nativeImage, wrapMode, dstX, dstY, dstWidth, dstHeight, out texture);
        SetNativeBrush(texture);
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="TextureBrush2"/> class.
    /// </summary>
    /// <param name="image">The image.</param>
    /// <param name="wrapMode">The wrap mode.</param>
    /// <param name="dstX">The DST X.</param>
    /// <param name="dstY">The DST Y.</param>
    /// <param name="dstWidth">Width of the DST.</param>
    /// <param name="dstHeight">Height of the DST.</param>
    private TextureBrush2(ImagePlus image, Matrix2 wrapMode, Single dstX, Single dstY, Single dstWidth, Single dstHeight)
    {
        GpTexture texture;
        // Same as the integer overload above, but with float coordinates.
        lastResult = GdiPlusNative.GdipCreateTexture2(image.nativeImage, wrapMode, dstX, dstY, dstWidth, dstHeight, out texture);
        SetNativeBrush(texture);
    }
    #endregion

    #region Methods

    /// <summary>
    /// Gets the <see cref="ImagePlus"/> of the <see cref="TextureBrush2"/>.
    /// </summary>
    /// <returns></returns>
    private ImagePlus GetImage()
    {
        GpImage image;
        // SetStatus records the native status; the returned image is still built with that status
        // if the call fails.
        SetStatus(GdiPlusNative.GdipGetTextureImage((GpTexture)nativeBrush, out image));
        return new ImagePlus(image, lastResult);
    }

    /// <summary>
    /// Gets the wrap mode of the <see cref="TextureBrush2"/>.
    /// </summary>
    /// <returns></returns>
    private Matrix2 GetWrapMode()
    {
        Matrix2 wrapMode;
        // If the call fails, wrapMode holds whatever the native side left in it, so check
        // lastResult first.
        SetStatus(GdiPlusNative.GdipGetTextureWrapMode((GpTexture)nativeBrush, out wrapMode));
        return wrapMode;
    }

    /// <summary>
    /// Sets the wrap mode of the <see cref="TextureBrush2"/>.
    /// </summary>
    /// <param name="value">The value.</param>
    private GpStatus SetWrapMode(Matrix2 value)
    {
        // Returns the native status as well as storing it.
        return SetStatus(GdiPlusNative.GdipSetTextureWrapMode((GpTexture)nativeBrush, value));
    }

    #endregion

}
