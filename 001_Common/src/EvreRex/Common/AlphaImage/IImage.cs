using System;
using System.Runtime.InteropServices;
using System.Drawing;
using EvreRex.Common.Drawing.Native;

namespace EvreRex.Common.AlphaImage {
	/// <summary>
    /// Supports GDI+ functions.
	/// </summary>
    [ComImport,
    InterfaceType(ComInterfaceType.InterfaceIsIUnknown),
    ComVisible(true),
    Guid("327ABDA9-072B-11D3-9D7B-0000F81EF32E")]
    // ReSharper disable UnusedMember.Global
    // ReSharper disable InconsistentNaming
    interface IImage
    {
		/// <summary>Returns the size of the image in the context of the device.</summary>
		/// <param name="size">Receives the size of the image.</param>
		/// <returns>If successful, returns Ok.If it fails, it returns an error code.</returns>
        int GetPhysicalDimension(out Size size);

        /// <summary>Returns information about the format and attributes of the image.</summary>
		/// <param name="imageInfo">Pointer to an ImageInfo object that receives the information.</param>
		/// <returns>Zero for Success.</returns>
        int GetImageInfo(out ImageInfo imageInfo);
        /// <summary>
        /// Sets flags for the Image
        /// </summary>
        /// <param name="flags">flags for the Image</param>
		/// <returns>Zero for Success.</returns>
        int SetImageFlags(ImageFlags flags);

        /// <summary>
        /// Draws the image on the specified device context.
        /// </summary>
        /// <param name="hdc">The device context to draw an image on.</param>
        /// <param name="dstRect">rectangle that specifies the position and size of the image. The image is stretched or compressed, if necessary, to fit the specified rectangle.</param>
        /// <param name="srcRect">rectangle in the source image that specifies the portion of the image to be drawn. If the rectangle is larger than the source image, the image is tiled to fill the specified portion of the device context.</param>
		/// <returns>Zero for Success.</returns>
        int Draw(IntPtr hdc, ref NativeRect dstRect, IntPtr srcRect);

        /// <summary>
        /// This function will specify a sink that is to receive the image data.
        /// </summary>
        /// <param name="sink">The IImageSink that will be notified when ready to give the data.</param>
		/// <returns>Zero for Success.</returns>
        int PushIntoSink(IImageSink sink);

        /// <summary>
        /// This routine returns bitmap which is a scaled lower resolution version of 
        /// this image.
        /// </summary>
        /// <param name="thumbWidth">preferred width in pixels of the thumbnail. The actual thumbnail's dimensions may differ slightly.</param>
        /// <param name="thumbHeight">preferred width in pixels of the thumbnail. The actual thumbnail's dimensions may differ slightly.</param>
        /// <param name="thumbImage">Pointer to receive a pointer to an IImage interface for the specified thumbnail.</param>
		/// <returns>Zero for Success.</returns>
        int GetThumbnail(uint thumbWidth, uint thumbHeight, out IImage thumbImage);
    }
}
