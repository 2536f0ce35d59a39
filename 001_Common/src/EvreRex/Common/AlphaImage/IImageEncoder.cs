using System;
using System.Runtime.InteropServices;
using System.Drawing;
using EvreRex.Common.Drawing.Native;

namespace EvreRex.Common.AlphaImage {
	/// <summary>
	/// Provides the ability to save a WMF or EMF to a stream or file.
	/// </summary>
	[ComImport,
	Guid("327ABDAC-072B-11D3-9D7B-0000F81EF32E"),
	InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
	interface IImageEncoder
	{
		/// <summary>Initialize the encoder and specify the output stream.</summary>
		/// <param name="stream">Pointer to the IStream interface.</param>
		/// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
		int InitEncoder(IStream stream);

		/// <summary>Finalize execution and release all associated resources.</summary>
		/// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
		int TerminateEncoder();

		/// <summary>Get an IImageSink interface to write image data.</summary>
		/// <param name="sink">Output pointer to the IImageSink interface.</param>
		/// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
		int GetEncodeSink(out IImageSink sink);

		/// <summary>Set an active frame dimension.</summary>
		/// <param name="dimensionID">Frame dimension type.</param>
		/// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
		int SetFrameDimension(ref Guid dimensionID);

		/// <summary>Get the size, in bytes, of the parameter list for the encoder.</summary>
		/// <param name="size">Size, in bytes, of the array of encoder parameters that is associated with this encoder.</param>
		/// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
		int GetEncoderParameterListSize(out uint size);

		/// <summary>Get the list of encoder parameters.</summary>
		/// <param name="size">Size, in bytes, of the Params array. Call IImageEncoder::GetEncoderParameterListSize to determine required buffer size.</param>
		/// <param name="Params">Array of encoder parameters that defines the treatment of image data.</param>
		/// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
		int GetEncoderParameterList(uint size, out IntPtr Params);
		
		/// <summary>Set the parameters for the encoder.</summary>
		/// <param name="Param">Pointer to an EncoderParameters structure.</param>
		/// <returns>If the method succeeds, it returns Ok. If it fails, it returns an error code.</returns>
		int SetEncoderParameters(IntPtr Param);
	}
}
