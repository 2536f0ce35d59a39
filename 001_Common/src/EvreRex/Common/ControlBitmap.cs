using System;
using System.Drawing;

namespace EvreRex.Common
{
    /// <summary>
	/// Defines an Interface for controls with a background.
	/// </summary>
	public interface IControlBitmap
	{
		/// <summary>
        /// Gets all background graphics in the specified rectangle and draws them on the specified Graphics context.
		/// </summary>
		/// <param name="gfx">Graphics context to draw on.</param>
		/// <param name="area">The region to be drawn.</param>
		void GetMyBackground(Graphics gfx, Rectangle area);

		#region Changed event
		/// <summary>
		/// Occurs when the component's writable contents change.
		/// </summary>
		event GraphicsChangedEventHandler GraphicsChanged;
		#endregion
	}

    /// <summary>
    /// Structure for decoded images.
    /// </summary>
    public struct DrawImageParams
    {
        /// <summary>
        /// Device Context.
        /// </summary>
        public IntPtr hdc;
        /// <summary>
        /// Position in HDC.
        /// </summary>
        public IntPoint destination;
        /// <summary>
        /// Byte array of the decoded picture.
        /// </summary>
        public IntPtr ptrDecodedImageBuffer;
        /// <summary>
        /// Size of image data.
        /// </summary>
        public IntSize imageSize;
        /// <summary>
        /// Image channels (RGB, ARGB...).
        /// </summary>
        public int nImageChannels;
    }

    /// <summary>
    /// Structure for decoded bitmap images.
    /// </summary>
    public struct DrawImageScaledParams
    {
        /// <summary>
        /// Device Context.
        /// </summary>
        public IntPtr hdc;
        /// <summary>
        /// Destination in HDC.
        /// </summary>
        public IntRect destRect;
        /// <summary>
        /// Byte array of the decoded picture.
        /// </summary>
        public IntPtr ptrDecodedImageBuffer;
        /// <summary>
        /// Size of image data.
        /// </summary>
        public IntSize imageSize;
        /// <summary>
        /// Image channels (RGB, ARGB...).
        /// </summary>
        public int nImageChannels;
    }

    /// <summary>
    /// Structure for resizing a decoded image using a native library.
    /// </summary>
    public struct NativeResizeParameters
    {
        /// <summary>
        /// Source ptr.
        /// </summary>
        public IntPtr ptrDecodedImageBuffer;
        /// <summary>
        /// Destination ptr.
        /// </summary>
        public IntPtr ptrResizedImageBuffer;
        /// <summary>
        /// Length of Resized image buffer.
        /// </summary>
        public int nResizedBufferLength;
        /// <summary>
        /// Image width.
        /// </summary>
        public int nImageWidth;
        /// <summary>
        /// Image height.
        /// </summary>
        public int nImageHeight;
        /// <summary>
        /// Image channel.
        /// </summary>
        public int nImageChannels;
        /// <summary>
        /// Destination image width.
        /// </summary>
        public int nDestinationImageWidth;
        /// <summary>
        /// destination image height.
        /// </summary>
        public int nDestinationImageHeight;
    }

	/// <summary>
	/// Resize algorithm enumeration.
	/// </summary>
	public enum ResizeAlgorithmEnum
	{
		/// <summary>
		/// Nearest neighbour algorithm.
		/// </summary>
		NearestNeighbour = 0,
		/// <summary>
		/// Bilinear filtering algorithm.
		/// </summary>
		Bilinear = 1,
		/// <summary>
		/// Bicubic filtering algorithm.
		/// </summary>
		Bicubic
	}

	/// <summary>
	/// Represents the method that will handle the <see cref="IControlBitmap.GraphicsChanged"/> event.
	/// </summary>
	public delegate void GraphicsChangedEventHandler(object sender, EventArgs args);
}
