using System;
using System.Runtime.InteropServices;
using System.Drawing.Imaging;
using EvreRex.Common.Drawing.Native;

namespace EvreRex.Common.AlphaImage {
	/// <summary>
	/// Provides methods for building objects used by the Imaging Component.
	/// </summary>
	[ComImport]
	[Guid("327ABDA7-072B-11D3-9D7B-0000F81EF32E")]
	[InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	[ComVisible(true)]
	// ReSharper disable UnusedMember.Global
	// ReSharper disable InconsistentNaming
	interface IImagingFactory
	{
		/// <summary>Creates an image object based on an IStream interface.</summary>
		/// <param name="stream">Specifies an IStream emulation that holds the image data.</param>
		/// <param name="image">Receives the address of the IImage emulation that wraps the image data.</param>
		/// <returns>The return value is a standard COM error return value such as Ok if the method succeeded.</returns>
		int CreateImageFromStream(IStream stream, out IImage image);

		/// <summary>Creates an IImage emulation based on a file.</summary>
		/// <param name="filename">Filename associated with the image.</param>
		/// <param name="image">Receives the address of the IImage emulation that wraps the image data.</param>
		/// <returns>The return value is a standard COM error return value such as Ok if the method succeeded.</returns>
		int CreateImageFromFile(string filename, out IImage image);

		/// <summary>Creates an IImage emulation based on a pointer to a buffer that contains the image data.</summary>
		/// <param name="buf">Pointer to a buffer that contains the image data.</param>
		/// <param name="size">Specifies the number of bytes in the buffer.</param>
		/// <param name="disposalFlag">Flag that specifies whether or not to free the memory when the component releases the image.</param>
		/// <param name="image">Receives the address of the IImage interface that wraps the image data.</param>
		/// <returns>The return value is a standard COM error return value such as Ok if the method succeeded.</returns>
		int CreateImageFromBuffer([MarshalAs(UnmanagedType.LPArray)] byte[] buf, uint size, BufferOptions disposalFlag, out IImage image);

        /// <summary>Creates an IBitmapImage object for a bitmap that has the specified size and pixel format.</summary>
		/// <param name="width">Specifies the width of the new bitmap, in pixels.</param>
		/// <param name="height">Specifies the height of the new bitmap, in pixels.</param>
		/// <param name="pixelFormat">Specifies the pixel format of the new bitmap.</param>
		/// <param name="bitmap">Receives the address of the IBitmapImage interface of the new bitmap..</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int CreateNewBitmap(uint width, uint height, PixelFormat pixelFormat, out IBitmapImage bitmap);

		/// <summary>Creates an IBitmapImage object for a DIB section that has the specified size, pixel format and set of hints.</summary>
		/// <param name="image">Pointer to an IImage interface that is to be used as a template for this bitmap.</param>
		/// <param name="width">Specifies the width of the new bitmap, in pixels.</param>
		/// <param name="height">Specifies the height of the new bitmap, in pixels.</param>
		/// <param name="pixelFormat">Specifies the pixel format of the new bitmap.</param>
		/// <param name="hints">Specifies a set of hints about how the image will be used.</param>
		/// <param name="bitmap">Receives the address of the IBitmapImage interface of the new bitmap.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int CreateBitmapFromImage(IImage image, uint width, uint height, PixelFormat pixelFormat, BitmapHints hints, out IBitmapImage bitmap);
		
		/// <summary>Creates an IBitmapImage object for a bitmap that has the specified size, pixel format, and data.</summary>
		/// <param name="bitmapData">Specifies a BitmapData structure that defines the attributes of the new bitmap.</param>
		/// <param name="bitmap">Receives the address of the IBitmapImage interface of the new bitmap.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int CreateBitmapFromBuffer(ref BitmapDataInfo bitmapData, out IBitmapImage bitmap);

		/// <summary>Creates an image decoder object for the image associated with a specified data stream.</summary>
		/// <param name="stream">Data stream that contains the image to be decoded.</param>
		/// <param name="flags">Flags that control the creation of this object.</param>
		/// <param name="decoder">Receives the address of the IImageDecoder interface of the image decoder object created by this method.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int CreateImageDecoder(IStream stream, ImageDecoderFlags flags, out IImageDecoder decoder);

		/// <summary>Creates an image encoder object for the format specified by a class identifier (CLSID), and saves it to a specified data stream.</summary>
		/// <param name="clsid">Specifies the CLSID of the image encoder object that is to be created.</param>
		/// <param name="stream">Data stream to which the encoded image is to be saved..</param>
		/// <param name="encoder">IImageEncoder interface of the image encoder object created by this method.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int CreateImageEncoderToStream(ref Guid clsid, IStream stream, out IImageEncoder encoder);

		/// <summary>Creates an image encoder object for the format specified by a class identifier (CLSID), and saves it to a specified file.</summary>
		/// <param name="clsid">Specifies the CLSID of the image encoder object that is to be created.</param>
		/// <param name="filename">File to which the encoded image is to be saved.</param>
		/// <param name="encoder">Receives the address of the IImageEncoder interface of the image encoder object created by this method.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int CreateImageEncoderToFile(ref Guid clsid, string filename, out IImageEncoder encoder);

		/// <summary>Retrieves the image decoders that are currently installed in GDI +.</summary>
		/// <remarks>You must pass a pointer to a variable of type IImageDecoder as the numDecoders parameter.</remarks>
		/// <param name="count">Receives the number of image decoders currently installed in GDI+.</param>
		/// <param name="decoders">Pointer to a buffer to receive an array that contains the IImageDecoder interface of each image decoder currently installed.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int GetInstalledDecoders(out uint count, out IntPtr decoders);

		/// <summary>Retrieves the image encoders that are currently installed in GDI+.</summary>
		/// <remarks>You must pass a pointer to a variable of type IImageEncoder as the numEncoders parameter.</remarks>
		/// <param name="count">Receives the number of image encoders currently installed in GDI+.</param>
		/// <param name="encoders">Pointer to a buffer to receive an array that contains the IImageEncoder interface of each image encoder currently installed.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int GetInstalledEncoders(out uint count, out IntPtr encoders);

		/// <summary>Installs a new image codec.</summary>
		/// <param name="codecInfo">Specifies the image codec that is to be installed.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int InstallImageCodec(ref ImageCodecInfo codecInfo);

		/// <summary>Removes an installed image codec.</summary>
		/// <param name="codecName">Specifies the codec to be removed.</param>
		/// <param name="flags">Specifies whether to remove all installed codecs.</param>
		/// <returns>The method returns Ok if it succeeds.</returns>
		int UninstallImageCodec(string codecName, uint flags);
	}
}
