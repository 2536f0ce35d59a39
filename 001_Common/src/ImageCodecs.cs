/*
 * Loads and inspects images through Windows Imaging Component COM objects, with a GDI+ shortcut
 * for some extensions. LoadBitmapFromFile sends files whose extension is in
 * CodecRegistry.SupportedExtensions straight to System.Drawing.Bitmap. Every other file goes
 * through GetDecoder, which picks a decoder by extension, and then LoadBitmap, which turns frame 0
 * into a 32-bit GDI+ bitmap. The memory-based methods wrap a caller's encoded buffer in a WIC
 * stream and let the factory pick the decoder from the bytes; they then report size and bytes per
 * pixel, or copy pixels into a caller-owned destination. CodecRegistry holds the shared
 * process-wide state: a lazily created imaging factory plus decoder, encoder, extension and filter
 * caches that are built on first use. WicException turns COM failures into messages looked up by
 * HRESULT, and the nested structs declare interop layouts.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Microsoft.Win32;

internal static partial class ImageCodecs
{
    /// <summary>
    /// Each pixel-format GUID is built once from a string returned by PropertyNameTable.alq. The
    /// Guid constructor throws FormatException on a malformed string, and because these are static
    /// field initializers that failure would surface as a TypeInitializationException on first use
    /// of the class. The methods below compare a frame's reported format against these values to
    /// choose a copy path and a bytes-per-pixel count.
    /// </summary>
    public static readonly Guid PixelFormatDontCare = new Guid( PropertyNameTable.alq( -246030158 ) );
    public static readonly Guid PixelFormat1bppIndexed = new Guid( PropertyNameTable.alq( -246030129 ) );
    public static readonly Guid PixelFormat2bppIndexed = new Guid( PropertyNameTable.alq( -246030108 ) );
    public static readonly Guid PixelFormat4bppIndexed = new Guid( PropertyNameTable.alq( -246030287 ) );
    public static readonly Guid PixelFormat8bppIndexed = new Guid( PropertyNameTable.alq( -246030258 ) );
    public static readonly Guid PixelFormatBlackWhite = new Guid( PropertyNameTable.alq( -246029925 ) );
    public static readonly Guid PixelFormat2bppGray = new Guid( PropertyNameTable.alq( -246029904 ) );
    public static readonly Guid PixelFormat4bppGray = new Guid( PropertyNameTable.alq( -246029875 ) );
    public static readonly Guid PixelFormat8bppGray = new Guid( PropertyNameTable.alq( -246030054 ) );
    public static readonly Guid PixelFormat8bppAlpha = new Guid( PropertyNameTable.alq( -246030025 ) );
    public static readonly Guid PixelFormat16bppBGR555 = new Guid( PropertyNameTable.alq( -246030004 ) );
    public static readonly Guid PixelFormat16bppBGR565 = new Guid( PropertyNameTable.alq( -246029671 ) );
    public static readonly Guid PixelFormat16bppBGRA5551 = new Guid( PropertyNameTable.alq( -246029642 ) );
    public static readonly Guid PixelFormat16bppGray = new Guid( PropertyNameTable.alq( -246029629 ) );
    public static readonly Guid PixelFormat24bppBGR = new Guid( PropertyNameTable.alq( -246029800 ) );
    public static readonly Guid PixelFormat24bppRGB = new Guid( PropertyNameTable.alq( -246029771 ) );
    public static readonly Guid PixelFormat32bppBGR = new Guid( PropertyNameTable.alq( -246029758 ) );
    public static readonly Guid PixelFormat32bppBGRA = new Guid( PropertyNameTable.alq( -246029409 ) );
    public static readonly Guid PixelFormat32bppPBGRA = new Guid( PropertyNameTable.alq( -246029388 ) );
    public static readonly Guid PixelFormat32bppGrayFloat = new Guid( PropertyNameTable.alq( -246029375 ) );
    public static readonly Guid PixelFormat32bppRGBA = new Guid( PropertyNameTable.alq( -246029538 ) );
    public static readonly Guid PixelFormat32bppPRGBA = new Guid( PropertyNameTable.alq( -246029525 ) );
    public static readonly Guid PixelFormat48bppRGB = new Guid( PropertyNameTable.alq( -246029504 ) );
    public static readonly Guid PixelFormat48bppBGR = new Guid( PropertyNameTable.alq( -246029155 ) );
    public static readonly Guid PixelFormat64bppRGBA = new Guid( PropertyNameTable.alq( -246029142 ) );
    public static readonly Guid PixelFormat64bppBGRA = new Guid( PropertyNameTable.alq( -246029113 ) );
    public static readonly Guid PixelFormat64bppPRGBA = new Guid( PropertyNameTable.alq( -246029284 ) );
    public static readonly Guid PixelFormat64bppPBGRA = new Guid( PropertyNameTable.alq( -246029271 ) );
    public static readonly Guid PixelFormat16bppGrayFixedPoint = new Guid( PropertyNameTable.alq( -246029242 ) );
    public static readonly Guid PixelFormat32bppBGR101010 = new Guid( PropertyNameTable.alq( -246028909 ) );
    public static readonly Guid PixelFormat48bppRGBFixedPoint = new Guid( PropertyNameTable.alq( -246028888 ) );
    public static readonly Guid PixelFormat48bppBGRFixedPoint = new Guid( PropertyNameTable.alq( -246028859 ) );
    public static readonly Guid PixelFormat96bppRGBFixedPoint = new Guid( PropertyNameTable.alq( -246029038 ) );
    public static readonly Guid PixelFormat128bppRGBAFloat = new Guid( PropertyNameTable.alq( -246029009 ) );
    public static readonly Guid PixelFormat128bppPRGBAFloat = new Guid( PropertyNameTable.alq( -246028988 ) );
    public static readonly Guid PixelFormat128bppRGBFloat = new Guid( PropertyNameTable.alq( -246028655 ) );
    public static readonly Guid PixelFormat32bppCMYK = new Guid( PropertyNameTable.alq( -246028626 ) );
    public static readonly Guid PixelFormat64bppRGBAFixedPoint = new Guid( PropertyNameTable.alq( -246028549 ) );
    public static readonly Guid PixelFormat64bppBGRAFixedPoint = new Guid( PropertyNameTable.alq( -246028784 ) );
    public static readonly Guid PixelFormat64bppRGBFixedPoint = new Guid( PropertyNameTable.alq( -246028755 ) );
    public static readonly Guid PixelFormat128bppRGBAFixedPoint = new Guid( PropertyNameTable.alq( -246028678 ) );
    public static readonly Guid PixelFormat128bppRGBFixedPoint = new Guid( PropertyNameTable.alq( -246028393 ) );
    public static readonly Guid PixelFormat64bppRGBAHalf = new Guid( PropertyNameTable.alq( -246028372 ) );
    public static readonly Guid PixelFormat64bppRGBHalf = new Guid( PropertyNameTable.alq( -246028295 ) );
    public static readonly Guid PixelFormat48bppRGBHalf = new Guid( PropertyNameTable.alq( -246028522 ) );
    public static readonly Guid PixelFormat32bppRGBE = new Guid( PropertyNameTable.alq( -246028509 ) );
    public static readonly Guid PixelFormat16bppGrayHalf = new Guid( PropertyNameTable.alq( -246028424 ) );
    public static readonly Guid PixelFormat32bppGrayFixedPoint = new Guid( PropertyNameTable.alq( -246032235 ) );
    public static readonly Guid PixelFormat32bppRGBA1010102 = new Guid( PropertyNameTable.alq( -246032222 ) );
    public static readonly Guid PixelFormat32bppRGBA1010102XR = new Guid( PropertyNameTable.alq( -246032129 ) );
    public static readonly Guid PixelFormat64bppCMYK = new Guid( PropertyNameTable.alq( -246032364 ) );
    public static readonly Guid PixelFormat24bpp3Channels = new Guid( PropertyNameTable.alq( -246032351 ) );
    public static readonly Guid PixelFormat32bpp4Channels = new Guid( PropertyNameTable.alq( -246032258 ) );
    public static readonly Guid PixelFormat40bpp5Channels = new Guid( PropertyNameTable.alq( -246031989 ) );
    public static readonly Guid PixelFormat48bpp6Channels = new Guid( PropertyNameTable.alq( -246031968 ) );
    public static readonly Guid PixelFormat56bpp7Channels = new Guid( PropertyNameTable.alq( -246031875 ) );
    public static readonly Guid PixelFormat64bpp8Channels = new Guid( PropertyNameTable.alq( -246032118 ) );
    public static readonly Guid PixelFormat48bpp3Channels = new Guid( PropertyNameTable.alq( -246032089 ) );
    public static readonly Guid PixelFormat64bpp4Channels = new Guid( PropertyNameTable.alq( -246032004 ) );
    public static readonly Guid PixelFormat80bpp5Channels = new Guid( PropertyNameTable.alq( -246031735 ) );
    public static readonly Guid PixelFormat96bpp6Channels = new Guid( PropertyNameTable.alq( -246031706 ) );
    public static readonly Guid PixelFormat112bpp7Channels = new Guid( PropertyNameTable.alq( -246031629 ) );
    public static readonly Guid PixelFormat128bpp8Channels = new Guid( PropertyNameTable.alq( -246031864 ) );
    public static readonly Guid PixelFormat40bppCMYKAlpha = new Guid( PropertyNameTable.alq( -246031835 ) );
    public static readonly Guid PixelFormat80bppCMYKAlpha = new Guid( PropertyNameTable.alq( -246031758 ) );
    public static readonly Guid PixelFormat32bpp3ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031473 ) );
    public static readonly Guid PixelFormat40bpp4ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031452 ) );
    public static readonly Guid PixelFormat48bpp5ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031375 ) );
    public static readonly Guid PixelFormat56bpp6ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031602 ) );
    public static readonly Guid PixelFormat64bpp7ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031525 ) );
    public static readonly Guid PixelFormat72bpp8ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031504 ) );
    public static readonly Guid PixelFormat64bpp3ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031219 ) );
    public static readonly Guid PixelFormat80bpp4ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031142 ) );
    public static readonly Guid PixelFormat96bpp5ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031113 ) );
    public static readonly Guid PixelFormat112bpp6ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031348 ) );
    public static readonly Guid PixelFormat128bpp7ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031271 ) );
    public static readonly Guid PixelFormat144bpp8ChannelsAlpha = new Guid( PropertyNameTable.alq( -246031242 ) );

    /// <summary>
    /// Identifiers kept as strings rather than Guids. DecoderCategoryId is used as a registry
    /// subkey name by GetDecoderInfos, and EncoderClsid1 to EncoderClsid6 become the CLSIDs of the
    /// six fixed EncoderInfo entries.
    /// </summary>
    public static readonly string ComponentCategoryId1 = PropertyNameTable.alq( -246030973 );
    public static readonly string DecoderCategoryId = PropertyNameTable.alq( -246030882 );
    public static readonly string ComponentCategoryId3 = PropertyNameTable.alq( -246030871 );
    public static readonly string ComponentCategoryId4 = PropertyNameTable.alq( -246031100 );
    public static readonly string ComponentCategoryId5 = PropertyNameTable.alq( -246031017 );
    public static readonly string ComponentCategoryId6 = PropertyNameTable.alq( -246031006 );
    public static readonly string EncoderClsid1 = PropertyNameTable.alq( -246030659 );
    public static readonly string EncoderClsid2 = PropertyNameTable.alq( -246030648 );
    public static readonly string EncoderClsid3 = PropertyNameTable.alq( -246030821 );
    public static readonly string EncoderClsid4 = PropertyNameTable.alq( -246030794 );
    public static readonly string EncoderClsid5 = PropertyNameTable.alq( -246030783 );
    public static readonly string EncoderClsid6 = PropertyNameTable.alq( -246030436 );

    /// <summary>
    /// Access flags handed to IWICStream.InitializeFromFilename. GetDecoder opens source files with
    /// the standard Win32 GENERIC_READ value, and GetEncoder opens target files with GENERIC_WRITE.
    /// </summary>
    private const uint GenericRead = 0x80000000;
    private const uint GenericWrite = 0x40000000;

    /// <summary>
    /// Returns frame 0 of an image file as a GDI+ bitmap. FileInfo.Extension keeps the leading dot,
    /// so a file named a.png is checked as ".PNG", and it matches only if SupportedExtensions holds
    /// that exact dotted upper-case string. A match goes straight to the Bitmap constructor.
    /// Anything else is decoded through WIC, where later frames of a multi-frame file are ignored
    /// and lookup failures surface as exceptions from GetDecoder.
    /// </summary>
    public static Bitmap LoadBitmapFromFile( string path )
    {
        var fileInfo = new FileInfo( path );
        if( CodecRegistry.SupportedExtensions.Contains( fileInfo.Extension.ToUpper() ) )
        {
            return new Bitmap( path );
        }
        // The decoder is chosen from the file extension, not from the file contents; GetDecoder
        // explains the retry order.
        var decoder = GetDecoder( fileInfo );

        IWICBitmapFrameDecode decodeFrame;
        decoder.GetFrame( 0, out decodeFrame );
        // LoadBitmap converts the frame to 32bpp BGRA when needed and copies it into a new
        // Format32bppArgb bitmap.
        return LoadBitmap( decodeFrame );
    }

    /// <summary>
    /// Decodes an encoded image held in unmanaged memory and writes the pixels of frame 0 into
    /// destination. source and size describe the encoded bytes and must stay valid for the whole
    /// call, because the WIC stream is set up over that memory through a raw pointer. Any exception
    /// is caught and reported only as false. That includes a NullReferenceException when
    /// GetImagingFactory returns null. Callers can use GetImageInfoFromMemory first to learn the
    /// width and height before sizing destination.
    /// </summary>
    public static unsafe bool CopyPixelsFromMemory( IntPtr source, int size, IntPtr destination, int stride )
    {
        try
        {
            IWICStream wicStream;
            CodecRegistry.GetImagingFactory().CreateStream( out wicStream );
            wicStream.InitializeFromMemory( ( byte* )source.ToPointer(), ( uint )size );
            // An empty GUID is passed as the vendor argument, and the decoder is picked from the
            // stream's bytes rather than from any file extension.
            var nonEmptyGuid = Guid.Empty;
            var decoder = CodecRegistry.GetImagingFactory().CreateDecoderFromStream( wicStream, ref nonEmptyGuid, WICDecodeOptions.WICDecodeMetadataCacheOnDemand );

            IWICBitmapFrameDecode frameDecode;
            decoder.GetFrame( 0, out frameDecode );

            uint frameWidth;
            uint frameHeight;
            frameDecode.GetSize( out frameWidth, out frameHeight );
            Guid pixelFormat;
            frameDecode.GetPixelFormat( out pixelFormat );

            // imageLineSize holds the bytes per pixel for the chosen copy path: 3 for 24bpp BGR, 4
            // for 32bpp BGRA, and 1 for 8-bit gray or indexed. Any other format goes through a
            // converter to 32bpp BGRA and so also uses 4. Indexed frames are copied as their raw
            // 1-byte values, with no palette applied.
            uint imageLineSize;
            IWICFormatConverter convertedFrame = null;
            if( pixelFormat == PixelFormat24bppBGR )
            {
                imageLineSize = 3;
            }
            else if( pixelFormat == PixelFormat32bppBGRA )
            {
                imageLineSize = 4;
            }
            else if( pixelFormat == PixelFormat8bppGray || pixelFormat == PixelFormat8bppIndexed )
            {
                imageLineSize = 1;
            }
            else
            {
                // The converter wraps frameDecode as a new bitmap source, and pixels are converted
                // when CopyPixels is called on it below. No dithering is requested, and a custom
                // palette type is passed because the target format is not indexed.
                CodecRegistry.GetImagingFactory().CreateFormatConverter( out convertedFrame );
                var newFormat = PixelFormat32bppBGRA;
                convertedFrame.Initialize( frameDecode, ref newFormat, WICBitmapDitherType.WICBitmapDitherTypeNone, null, 0, WICBitmapPaletteType.WICBitmapPaletteTypeCustom );
                imageLineSize = 4;
            }

            // The rectangle always starts at 0,0 and covers the whole frame, so a 640x480 frame
            // copies all 480 rows. The casts from uint assume that both dimensions fit in an int.
            RectangleData rect = new RectangleData{ Width = ( int )frameWidth, Height = ( int )frameHeight, X = 0, Y = 0 };
            // On the converter path the row width uses a fixed 4 bytes per pixel, so 640 pixels
            // give 2560. On the direct path it is width times imageLineSize, so a 640-pixel 24bpp
            // BGR frame gives 1920. In both branches the caller's stride is passed as the argument
            // after it.
            if( convertedFrame != null )
            {
                convertedFrame.CopyPixels( ref rect, ( uint )( rect.Width * 4 ), ( uint )( stride ), destination );
            }
            else
            {
                frameDecode.CopyPixels( ref rect, ( uint )( rect.Width * imageLineSize ), ( uint )stride, destination );
            }

            // true means that creating the stream and decoder, reading the frame and copying the
            // pixels all finished without an exception.
            return true;
        }
        catch( Exception )
        {
            return false;
        }
    }

    /// <summary>
    /// Reads only the size and pixel format of frame 0 from an encoded image in unmanaged memory,
    /// without copying any pixels. bytesPerPixel comes from GetBytesPerPixel, so formats outside
    /// its lists, such as 48bpp or 1bpp, give 0 while the method still returns true. On any
    /// exception both out values are reset and false is returned, so callers should test the result
    /// before using them.
    /// </summary>
    public static unsafe bool GetImageInfoFromMemory( IntPtr source, int size, out int bytesPerPixel, out Size out_size )
    {
        try
        {
            IWICStream wicStream;
            CodecRegistry.GetImagingFactory().CreateStream( out wicStream );
            wicStream.InitializeFromMemory( ( byte* )source.ToPointer(), ( uint )size );
            uint frameWidth;
            uint frameHeight;
            var nonEmptyGuid = Guid.Empty;
            // On-demand metadata caching lets the decoder be created and queried for size and
            // format without reading all the metadata up front.
            var decoder = CodecRegistry.GetImagingFactory().CreateDecoderFromStream( wicStream, ref nonEmptyGuid, WICDecodeOptions.WICDecodeMetadataCacheOnDemand );
            IWICBitmapFrameDecode decodeFrame;
            decoder.GetFrame( 0, out decodeFrame );
            decodeFrame.GetSize( out frameWidth, out frameHeight );
            out_size = new Size( ( int )frameWidth, ( int )frameHeight );

            Guid pixelFormat;
            decodeFrame.GetPixelFormat( out pixelFormat );
            bytesPerPixel = GetBytesPerPixel( pixelFormat );

            return true;
        }
        catch( Exception )
        {
            // Out parameters must be assigned on every path, so the failure branch sets Size.Empty
            // and 0 bytes.
            out_size = Size.Empty;
            bytesPerPixel = 0;
            return false;
        }
    }

    /// <summary>
    /// Maps a pixel-format GUID to whole bytes per pixel by bit depth: the listed 32-bit formats
    /// give 4, 24-bit give 3, 16-bit give 2, and 8-bit gray or indexed give 1. Every other format
    /// gives 0, including 8bppAlpha and the sub-byte, 48, 64 and 128-bit formats. For example,
    /// 32bppCMYK returns 4 and 16bppBGR565 returns 2.
    /// </summary>
    private static int GetBytesPerPixel( Guid pixelFormat )
    {
        if( pixelFormat == PixelFormat32bppBGR ||
            pixelFormat == PixelFormat32bppBGR101010 ||
            pixelFormat == PixelFormat32bppBGRA ||
            pixelFormat == PixelFormat32bppCMYK ||
            pixelFormat == PixelFormat32bppGrayFixedPoint ||
            pixelFormat == PixelFormat32bppGrayFloat ||
            pixelFormat == PixelFormat32bppPBGRA ||
            pixelFormat == PixelFormat32bppPRGBA ||
            pixelFormat == PixelFormat32bppRGBA ||
            pixelFormat == PixelFormat32bppRGBA1010102 ||
            pixelFormat == PixelFormat32bppRGBA1010102XR ||
            pixelFormat == PixelFormat32bppRGBE )
        {
            return 4;
        }
        if( pixelFormat == PixelFormat24bppBGR ||
            pixelFormat == PixelFormat24bppRGB )
        {
            return 3;
        }
        if( pixelFormat == PixelFormat16bppBGR555 ||
            pixelFormat == PixelFormat16bppBGR565 ||
            pixelFormat == PixelFormat16bppBGRA5551 ||
            pixelFormat == PixelFormat16bppGray ||
            pixelFormat == PixelFormat16bppGrayFixedPoint ||
            pixelFormat == PixelFormat16bppGrayHalf )
        {
            return 2;
        }
        if( pixelFormat == PixelFormat8bppGray ||
            pixelFormat == PixelFormat8bppIndexed )
        {
            return 1;
        }
        // 0 marks an unlisted format, so callers must treat it as unknown rather than as a real
        // pixel size.
        return 0;
    }

    /// <summary>
    /// Copies a WIC bitmap source into a new GDI+ bitmap of the same size in Format32bppArgb. A
    /// source in any format other than 32bpp BGRA is first wrapped in a format converter. GDI+
    /// stores Format32bppArgb pixels as B, G, R, A bytes in memory, so the two layouts match byte
    /// for byte. Rows are written straight into the locked bitmap buffer at Scan0, spaced by the
    /// Stride that LockBits reports.
    /// </summary>
    private static Bitmap LoadBitmap( IWICBitmapSource frame )
    {
        Guid pixelFormat;
        frame.GetPixelFormat( out pixelFormat );
        uint width, height;
        frame.GetSize( out width, out height );

        IWICBitmapSource bitmap;
        // CompareTo returns 0 only for an equal GUID, so this is an inequality test. A frame
        // already in 32bpp BGRA is copied as it is, without a converter.
        if( pixelFormat.CompareTo( PixelFormat32bppBGRA ) != 0 )
        {
            var guid = PixelFormat32bppBGRA;
            IWICFormatConverter converter;
            CodecRegistry.GetImagingFactory().CreateFormatConverter( out converter );
            converter.Initialize( frame, ref guid, WICBitmapDitherType.WICBitmapDitherTypeNone, null, 0, WICBitmapPaletteType.WICBitmapPaletteTypeCustom );
            bitmap = converter;
        }
        else
        {
            bitmap = frame;
        }

        var wicRect = new RectangleData { Height = ( int )height, Width = ( int )width, X = 0, Y = 0 };

        var result = new Bitmap( ( int )width, ( int )height, PixelFormat.Format32bppArgb );
        var data = result.LockBits( new Rectangle( 0, 0, ( int )width, ( int )height ), System.Drawing.Imaging.ImageLockMode.WriteOnly,
                                                                PixelFormat.Format32bppArgb );
        // The stride comes from LockBits. For 32-bit pixels it equals width x 4, so a 100x50
        // bitmap gives a stride of 400 and a buffer of 400 x 50 = 20000 bytes.
        var stride = ( uint )data.Stride;
        var bufferSize = stride * height;
        bitmap.CopyPixels( ref wicRect, stride, bufferSize, data.Scan0 );
        // UnlockBits commits the written pixels to the bitmap. It must run before the bitmap is
        // drawn, saved or locked again.
        result.UnlockBits( data );
        return result;
    }

    /// <summary>
    /// Opens a file for reading as a WIC stream and returns a decoder initialized on it; stream
    /// errors are rethrown as WicException. The first registered decoder for the extension is tried
    /// first. If its Initialize throws a COMException, FindDecoders supplies fresh instances for
    /// every matching registration in the same registry order, so the first retry uses the same
    /// CLSID again. A COMException from a retry ends the search as a WicException rather than
    /// moving on to the next candidate.
    /// </summary>
    private static IWICBitmapDecoder GetDecoder( FileInfo fileInfo )
    {
        IWICStream stream;
        try
        {
            CodecRegistry.GetImagingFactory().CreateStream( out stream );
            stream.InitializeFromFilename( fileInfo.FullName, GenericRead );
        }
        catch( COMException ex )
        {
            throw new WicException( ex );
        }

        try
        {
            var extension = fileInfo.Extension;
            var decoder = CodecRegistry.FindDecoder( extension );
            // Metadata is cached on demand, as in the memory-based methods. A decoder that was
            // created but rejects the stream throws COMException here, which leads to the fallback
            // block below.
            decoder.Initialize( stream, WICDecodeOptions.WICDecodeMetadataCacheOnDemand );
            return decoder;
        }
        catch( COMException )
        {
            // FindDecoders upper-cases the extension itself, so the raw FileInfo.Extension can be
            // passed as it is.
            var decoders = CodecRegistry.FindDecoders( fileInfo.Extension );
            foreach( var decoder in decoders )
            {
                try
                {
                    decoder.Initialize( stream, WICDecodeOptions.WICDecodeMetadataCacheOnDemand );
                    return decoder;
                }
                catch( COMException cex )
                {
                    throw new WicException( cex );
                }
            }
        }

        throw new Exception( string.Format( "Decoder for extension {0} not found", fileInfo.Extension ) );
    }

    /// <summary>
    /// Counterpart of GetDecoder for writing. The file is opened with GENERIC_WRITE access, and the
    /// encoder comes from the fixed EncoderInfo table rather than from the registry. The encoder is
    /// initialized with no caching. The same retry rule applies: a COMException from the first
    /// encoder leads to fresh instances from FindEncoders, and a failure there is rethrown as
    /// WicException.
    /// </summary>
    private static IWICBitmapEncoder GetEncoder( FileInfo fileInfo )
    {
        IWICStream stream;
        try
        {
            CodecRegistry.GetImagingFactory().CreateStream( out stream );
            stream.InitializeFromFilename( fileInfo.FullName, GenericWrite );
        }
        catch( COMException ex )
        {
            throw new WicException( ex );
        }

        try
        {
            var encoder = CodecRegistry.FindEncoder( fileInfo.Extension );
            encoder.Initialize( stream, WICEncoderCacheOption.WICBitmapEncoderNoCache );
            return encoder;
        }
        catch( COMException )
        {
            var encoders = CodecRegistry.FindEncoders( fileInfo.Extension );
            foreach( var encoder in encoders )
            {
                try
                {
                    encoder.Initialize( stream, WICEncoderCacheOption.WICBitmapEncoderNoCache );
                    return encoder;
                }
                catch( COMException cex )
                {
                    throw new WicException( cex );
                }
            }
        }
        throw new Exception( string.Format( "Decoder for extension {0} not found", fileInfo.Extension ) );
    }

    public static partial class CodecRegistry
    {
        /// <summary>
        /// Extensions that LoadBitmapFromFile hands to the GDI+ Bitmap constructor instead of WIC.
        /// The static constructor fills the list, and it is compared against upper-cased,
        /// dot-prefixed FileInfo.Extension values.
        /// </summary>
        public static readonly List<string> SupportedExtensions;
        /// <summary>
        /// Caches filled on the first call to BuildOpenFileFilter, GetAllExtensions,
        /// GetDecoderInfos, GetEncoderInfos and GetImagingFactory. Nothing here clears them, so
        /// each keeps the registry and table contents seen at first use.
        /// </summary>
        private static string openFileFilter;
        private static List<string> allExtensions;
        private static DecoderInfo[] decoderInfos;
        private static EncoderInfo[] encoderInfos;
        private static IWICImagingFactory imagingFactory;

        /// <summary>
        /// Fills SupportedExtensions with five entries from PropertyNameTable. The list is public
        /// and mutable, so later changes also affect which files LoadBitmapFromFile sends to GDI+,
        /// but not a filter or extension list that has already been cached.
        /// </summary>
        static CodecRegistry()
        {
            string[] extensions = new string[ 5 ];
            extensions[ 0 ] = PropertyNameTable.alq( -246026737 );
            extensions[ 1 ] = PropertyNameTable.alq( -246026748 );
            extensions[ 2 ] = PropertyNameTable.alq( -246026704 );
            extensions[ 3 ] = PropertyNameTable.alq( -246026707 );
            extensions[ 4 ] = PropertyNameTable.alq( -246026663 );
            SupportedExtensions = new List<string>( extensions );
        }

        /// <summary>
        /// Builds the open-file filter string once and caches it. The builder starts from a fixed
        /// prefix, adds every supported extension through one format, and then adds every decoder's
        /// bare patterns through a second format, all ahead of the per-decoder entries collected in
        /// decoderFilters. Later calls return the cached string, even if decoders are registered
        /// afterwards.
        /// </summary>
        public static string BuildOpenFileFilter()
        {
            if( openFileFilter == null )
            {
                StringBuilder filter = new StringBuilder( PropertyNameTable.alq( -246026666 ) );
                foreach( string extension in SupportedExtensions )
                {
                    filter.AppendFormat( PropertyNameTable.alq( -246026518 ), extension );
                }
                // Removes the last character added by the final per-extension format before the
                // decoder patterns follow. GetFilterText trims its own pattern list in the same
                // way.
                filter.Remove( filter.Length - 1, 1 );

                StringBuilder decoderFilters = new StringBuilder();
                DecoderInfo[] decoders = GetDecoderInfos();
                for( int i = 0; i < decoders.Length; i++ )
                {
                    string filterText = decoders[ i ].GetFilterText();
                    decoderFilters.AppendFormat( PropertyNameTable.alq( -246026637 ), filterText );
                    // patterns is everything after the first occurrence of the separator string.
                    // If the separator is absent, IndexOf gives -1, and -1 + 1 = 0 makes Substring
                    // return the whole filter text.
                    string patterns = filterText.Substring( filterText.IndexOf( PropertyNameTable.alq( -246026648 ), StringComparison.Ordinal ) + 1 );
                    filter.AppendFormat( i > 0 ? PropertyNameTable.alq( -246026338 ) : PropertyNameTable.alq( -246026656 ), patterns );
                }
                // The per-decoder entries are appended only after every decoder's patterns have
                // been added to the first part.
                filter.Append( decoderFilters );
                openFileFilter = filter.ToString();
            }
            return openFileFilter;
        }

        /// <summary>
        /// Returns the cached list of every known extension. SupportedExtensions come first, in
        /// their own order and without removing duplicates among themselves; each decoder extension
        /// not already present follows. Callers receive the cached instance itself, so changing it
        /// changes what later calls return. Decoder extensions arrive upper-cased from
        /// DecoderInfo.GetExtensions, so Contains only merges entries that match exactly.
        /// </summary>
        public static List<string> GetAllExtensions()
        {
            if( allExtensions != null )
            {
                return allExtensions;
            }
            allExtensions = new List<string>();
            foreach( string extension in SupportedExtensions )
            {
                allExtensions.Add( extension );
            }
            foreach( DecoderInfo decoderInfo in GetDecoderInfos() )
            {
                foreach( string extension in decoderInfo.GetExtensions() )
                {
                    if( !allExtensions.Contains( extension ) )
                    {
                        allExtensions.Add( extension );
                    }
                }
            }
            return allExtensions;
        }

        /// <summary>
        /// Creates one new COM decoder object for every registration whose extension list contains
        /// the upper-cased extension, in registry enumeration order; an empty list means nothing
        /// matched. A malformed CLSID string or a failed CreateInstance throws and aborts the whole
        /// search, not just that entry.
        /// </summary>
        public static IEnumerable<IWICBitmapDecoder> FindDecoders( string extension )
        {
            var decoders = new List<IWICBitmapDecoder>();
            string upperExtension = extension.ToUpper();
            foreach( DecoderInfo decoderInfo in GetDecoderInfos() )
            {
                if( decoderInfo.GetExtensions().Contains( upperExtension ) )
                {
                    Type decoderType = Type.GetTypeFromCLSID( new Guid( decoderInfo.GetClsid() ), true );
                    decoders.Add( ( IWICBitmapDecoder )Activator.CreateInstance( decoderType ) );
                }
            }
            return decoders;
        }

        /// <summary>
        /// Matches the same way as FindDecoders, but over the six-entry EncoderInfo table. Each
        /// call returns new encoder instances, one per match.
        /// </summary>
        public static IEnumerable<IWICBitmapEncoder> FindEncoders( string extension )
        {
            var encoders = new List<IWICBitmapEncoder>();
            string upperExtension = extension.ToUpper();
            foreach( EncoderInfo encoderInfo in GetEncoderInfos() )
            {
                if( encoderInfo.GetExtensions().Contains( upperExtension ) )
                {
                    Type encoderType = Type.GetTypeFromCLSID( new Guid( encoderInfo.GetClsid() ), true );
                    encoders.Add( ( IWICBitmapEncoder )Activator.CreateInstance( encoderType ) );
                }
            }
            return encoders;
        }

        /// <summary>
        /// Returns a fresh instance of only the first decoder whose extensions match, or null when
        /// none match, so callers must check for null before use.
        /// </summary>
        public static IWICBitmapDecoder FindDecoder( string extension )
        {
            string upperExtension = extension.ToUpper();
            foreach( DecoderInfo decoderInfo in GetDecoderInfos() )
            {
                if( decoderInfo.GetExtensions().Contains( upperExtension ) )
                {
                    Type decoderType = Type.GetTypeFromCLSID( new Guid( decoderInfo.GetClsid() ), true );
                    return ( IWICBitmapDecoder )Activator.CreateInstance( decoderType );
                }
            }
            return null;
        }

        /// <summary>
        /// Reads the decoder registrations from the registry once. It opens a key under
        /// HKEY_CLASSES_ROOT, descends into the DecoderCategoryId subkey and one more subkey, and
        /// treats each subkey name found there as a CLSID. Each DecoderInfo reads its values from
        /// the key of the same name under the first opened key, so decoderInfos[i] pairs with
        /// clsids[i]. All keys are opened read-only, and the array is cached even if it is empty.
        /// </summary>
        public static DecoderInfo[] GetDecoderInfos()
        {
            if( decoderInfos != null )
            {
                return decoderInfos;
            }
            RegistryKey clsidKey = Registry.ClassesRoot.OpenSubKey( PropertyNameTable.alq( -246026357 ), false );
            RegistryKey instanceKey = clsidKey.OpenSubKey( DecoderCategoryId, false ).OpenSubKey( PropertyNameTable.alq( -246026361 ) );
            string[] clsids = instanceKey.GetSubKeyNames();
            decoderInfos = new DecoderInfo[ clsids.Length ];
            for( int i = 0; i < decoderInfos.Length; i++ )
            {
                decoderInfos[ i ] = new DecoderInfo( clsids[ i ], clsidKey.OpenSubKey( clsids[ i ] ) );
            }
            return decoderInfos;
        }

        /// <summary>
        /// Builds the encoder table from constants instead of the registry. Each of the six entries
        /// gets a CLSID string, a friendly name and an extension list, in the EncoderInfo
        /// constructor's argument order. The array is cached after the first call.
        /// </summary>
        private static EncoderInfo[] GetEncoderInfos()
        {
            if( encoderInfos != null )
            {
                return encoderInfos;
            }
            EncoderInfo[] encoders = new EncoderInfo[ 6 ];
            encoders[ 0 ] = new EncoderInfo( EncoderClsid1, PropertyNameTable.alq( -246026320 ), PropertyNameTable.alq( -246026333 ) );
            encoders[ 1 ] = new EncoderInfo( EncoderClsid2, PropertyNameTable.alq( -246026279 ), PropertyNameTable.alq( -246026246 ) );
            encoders[ 2 ] = new EncoderInfo( EncoderClsid3, PropertyNameTable.alq( -246026256 ), PropertyNameTable.alq( -246026259 ) );
            encoders[ 3 ] = new EncoderInfo( EncoderClsid4, PropertyNameTable.alq( -246026467 ), PropertyNameTable.alq( -246026436 ) );
            encoders[ 4 ] = new EncoderInfo( EncoderClsid5, PropertyNameTable.alq( -246026454 ), PropertyNameTable.alq( -246026421 ) );
            encoders[ 5 ] = new EncoderInfo( EncoderClsid6, PropertyNameTable.alq( -246026432 ), PropertyNameTable.alq( -246026385 ) );
            encoderInfos = encoders;
            return encoderInfos;
        }

        /// <summary>
        /// Creates the WIC imaging factory on first use from a CLSID taken from PropertyNameTable
        /// and shares it across all calls. Any failure is swallowed and leaves the field null, so
        /// that call returns null and the next call tries again. Callers that invoke a method on a
        /// null result get a NullReferenceException.
        /// </summary>
        public static IWICImagingFactory GetImagingFactory()
        {
            if( imagingFactory == null )
            {
                try
                {
                    Guid factoryClsid = new Guid( PropertyNameTable.alq( -246026395 ) );
                    Type factoryType = Type.GetTypeFromCLSID( factoryClsid, true );
                    imagingFactory = ( IWICImagingFactory )Activator.CreateInstance( factoryType );
                }
                catch
                {
                    imagingFactory = null;
                }
            }
            return imagingFactory;
        }

        /// <summary>
        /// Describes one registered decoder using its CLSID subkey name and two string values read
        /// once from its registry key at construction. The extensions value must be non-null,
        /// because GetExtensions and GetFilterText upper-case it on every call.
        /// </summary>
        public sealed class DecoderInfo
        {
            private string clsid;
            private string friendlyName;
            private string extensions;

            public DecoderInfo( string clsid, RegistryKey key )
            {
                this.clsid = clsid;
                extensions = ( string )key.GetValue( PropertyNameTable.alq( -246026542 ) );
                friendlyName = ( string )key.GetValue( PropertyNameTable.alq( -246026555 ) );
            }

            public string GetClsid()
            {
                return clsid;
            }

            public string GetFriendlyName()
            {
                return friendlyName;
            }

            public string GetExtensionsText()
            {
                return extensions;
            }

            /// <summary>
            /// Formats each extension, trims the last character left by the final format, and then
            /// joins the friendly name and the patterns with one more format string.
            /// BuildOpenFileFilter takes the text after the first separator as the bare pattern
            /// list.
            /// </summary>
            public string GetFilterText()
            {
                StringBuilder patterns = new StringBuilder();
                foreach( string extension in GetExtensions() )
                {
                    patterns.AppendFormat( PropertyNameTable.alq( -246026518 ), extension );
                }
                patterns.Remove( patterns.Length - 1, 1 );
                return string.Format( PropertyNameTable.alq( -246026522 ), friendlyName, patterns.ToString() );
            }

            /// <summary>
            /// Returns a new upper-cased list on each call, split on every character of the
            /// separator string. Adjacent or trailing separators produce empty entries, and no
            /// whitespace is trimmed.
            /// </summary>
            public List<string> GetExtensions()
            {
                return new List<string>( extensions.ToUpper().Split( PropertyNameTable.alq( -246026736 ).ToCharArray() ) );
            }
        }

        /// <summary>
        /// Has the same shape and methods as DecoderInfo, but its CLSID, friendly name and
        /// extension list come from constructor arguments supplied by GetEncoderInfos instead of
        /// the registry.
        /// </summary>
        public sealed class EncoderInfo
        {
            private string clsid;
            private string friendlyName;
            private string extensions;

            public EncoderInfo( string clsid, string friendlyName, string extensions )
            {
                this.clsid = clsid;
                this.extensions = extensions;
                this.friendlyName = friendlyName;
            }

            public string GetClsid()
            {
                return clsid;
            }

            public string GetFriendlyName()
            {
                return friendlyName;
            }

            public string GetExtensionsText()
            {
                return extensions;
            }

            public string GetFilterText()
            {
                StringBuilder patterns = new StringBuilder();
                foreach( string extension in GetExtensions() )
                {
                    patterns.AppendFormat( PropertyNameTable.alq( -246026518 ), extension );
                }
                patterns.Remove( patterns.Length - 1, 1 );
                return string.Format( PropertyNameTable.alq( -246026522 ), friendlyName, patterns.ToString() );
            }

            public List<string> GetExtensions()
            {
                return new List<string>( extensions.ToUpper().Split( PropertyNameTable.alq( -246026736 ).ToCharArray() ) );
            }
        }
    }

    public sealed class ComBridge
    {
        public ComBridge()
        {
        }
    }

    /// <summary>
    /// Error exception for COM
    /// </summary>
    public sealed class WicException : Exception
    {
        /// <summary>
        /// Shared map from WIC error codes, stored as uint, to message text. It is filled once in
        /// the static constructor, where Dictionary.Add throws on a duplicate key, which would make
        /// the type initializer fail.
        /// </summary>
        private static Dictionary<uint, string> _errorDictionary;

        static WicException()
        {
            var errors = new Dictionary<uint, string>();

            // Keys are written as hex HRESULTs in the 0x88982Fxx block. COMException.ErrorCode
            // delivers the same bits as a negative int, so GetErrorMessage casts before looking
            // them up.
            errors.Add( 0x88982F04, PropertyNameTable.alq( -246027772 ) );
            errors.Add( 0x88982F05, PropertyNameTable.alq( -246027733 ) );
            errors.Add( 0x88982F07, PropertyNameTable.alq( -246027683 ) );
            errors.Add( 0x88982F0B, PropertyNameTable.alq( -246027708 ) );
            errors.Add( 0x88982F0C, PropertyNameTable.alq( -246027677 ) );
            errors.Add( 0x88982F0D, PropertyNameTable.alq( -246027370 ) );
            errors.Add( 0x88982F40, PropertyNameTable.alq( -246027334 ) );
            errors.Add( 0x88982F41, PropertyNameTable.alq( -246027357 ) );
            errors.Add( 0x88982F42, PropertyNameTable.alq( -246027320 ) );
            errors.Add( 0x88982F43, PropertyNameTable.alq( -246027267 ) );
            errors.Add( 0x88982F44, PropertyNameTable.alq( -246027294 ) );
            errors.Add( 0x88982F45, PropertyNameTable.alq( -246027509 ) );
            errors.Add( 0x88982F46, PropertyNameTable.alq( -246027470 ) );
            errors.Add( 0x88982F48, PropertyNameTable.alq( -246027426 ) );
            errors.Add( 0x88982F49, PropertyNameTable.alq( -246027454 ) );
            errors.Add( 0x88982F50, PropertyNameTable.alq( -246027109 ) );
            errors.Add( 0x88982F51, PropertyNameTable.alq( -246027133 ) );
            errors.Add( 0x88982F52, PropertyNameTable.alq( -246027095 ) );
            errors.Add( 0x88982F60, PropertyNameTable.alq( -246027053 ) );
            errors.Add( 0x88982F61, PropertyNameTable.alq( -246027060 ) );
            errors.Add( 0x88982F62, PropertyNameTable.alq( -246027012 ) );
            errors.Add( 0x88982F63, PropertyNameTable.alq( -246027039 ) );
            errors.Add( 0x88982F70, PropertyNameTable.alq( -246027255 ) );
            errors.Add( 0x88982F71, PropertyNameTable.alq( -246027203 ) );
            errors.Add( 0x88982F72, PropertyNameTable.alq( -246027229 ) );
            errors.Add( 0x88982F73, PropertyNameTable.alq( -246027182 ) );
            errors.Add( 0x88982F80, PropertyNameTable.alq( -246027143 ) );
            errors.Add( 0x88982F81, PropertyNameTable.alq( -246027164 ) );
            errors.Add( 0x88982F8A, PropertyNameTable.alq( -246026879 ) );
            errors.Add( 0x88982F8B, PropertyNameTable.alq( -246026833 ) );
            errors.Add( 0x88982F8C, PropertyNameTable.alq( -246026802 ) );
            errors.Add( 0x88982F8D, PropertyNameTable.alq( -246026763 ) );
            errors.Add( 0x88982F8E, PropertyNameTable.alq( -246026986 ) );
            errors.Add( 0x88982F8F, PropertyNameTable.alq( -246026959 ) );
            errors.Add( 0x88982F90, PropertyNameTable.alq( -246026972 ) );
            errors.Add( 0x88982F91, PropertyNameTable.alq( -246026942 ) );
            errors.Add( 0x88982F92, PropertyNameTable.alq( -246026899 ) );
            errors.Add( 0x88982F93, PropertyNameTable.alq( -246026624 ) );

            _errorDictionary = errors;
        }

        /// <summary>
        /// The message is resolved before the base constructor runs, and the original COMException
        /// is kept as InnerException, so its HRESULT and stack trace stay available.
        /// </summary>
        public WicException( COMException innerException ) : base( GetErrorMessage( innerException.ErrorCode ), innerException )
        { }

        /// <summary>
        /// Casts the signed code to uint so its bits match the dictionary keys: -2003292412 becomes
        /// 0x88982F04 and finds its text. An unknown code falls back to eight upper-case hex
        /// digits, so E_FAIL, 0x80004005, gives "Error: 80004005". The "Error: " prefix is added in
        /// both cases.
        /// </summary>
        public static string GetErrorMessage( int errorCode )
        {
            string text;
            if( !_errorDictionary.TryGetValue( ( uint )errorCode, out text ) )
            {
                text = errorCode.ToString( "X8" );
            }
            return "Error: " + text;
        }
    }

    /// <summary>
    /// ComConversionLoss marks that the type library importer could not carry every detail of the
    /// native type into this declaration. The two pointer fields are therefore plain IntPtr values
    /// that the caller must interpret.
    /// </summary>
    [ComConversionLoss]
    public struct BitmapHeaderData
    {
        public int Size;
        [ComConversionLoss]
        public IntPtr FirstPointer;
        [ComConversionLoss]
        public IntPtr SecondPointer;
        public ch Kind;
        public eb Options;
        public bj Mode;
        public short Value1;
        public short Value2;
        public short Value3;
        public short Value4;
        public PropertyValueData Property;
        public ushort Reserved;
    }

    public struct ColorContextInfo
    {
        public int Kind;
        public ct Value;
    }

    /// <summary>
    /// Count travels with the unmanaged Entries pointer. Marshaling copies only the address, so the
    /// memory it points to must stay alive while the struct is in use.
    /// </summary>
    [ComConversionLoss]
    public struct PaletteData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Entries;
    }

    /// <summary>
    /// Count and Length describe the block at the unmanaged Data address; the struct carries only
    /// the address and these sizes, not the bytes themselves.
    /// </summary>
    [ComConversionLoss]
    public struct ThumbnailData
    {
        public uint Count;
        public int Length;
        [ComConversionLoss]
        public IntPtr Data;
    }

    [ComConversionLoss]
    public struct MetadataItemData
    {
        public uint Count;
        public uint Size;
        [ComConversionLoss]
        public IntPtr Items;
    }

    /// <summary>
    /// Size is meant to give the byte length of the unmanaged block at Buffer, so whoever fills the
    /// struct must keep the two consistent.
    /// </summary>
    [ComConversionLoss]
    public struct PixelBufferData
    {
        public uint Size;
        [ComConversionLoss]
        public IntPtr Buffer;
    }

    public struct PropertyValueData
    {
        public PropertyKeyData Key;
        public dm Value;
    }

    [ComConversionLoss]
    public struct SourceRectData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    /// <summary>
    /// MarshalAs UnmanagedType.Struct marshals the object field as a COM VARIANT, so Value can hold
    /// any VARIANT-compatible value alongside the Type code.
    /// </summary>
    public struct VariantData
    {
        public uint Type;
        [MarshalAs( UnmanagedType.Struct )]
        public object Value;
    }

    /// <summary>
    /// MarshalAs UnmanagedType.Interface passes Stream as a COM interface pointer of its declared
    /// type, not as an IDispatch or IUnknown pointer.
    /// </summary>
    public struct ConnectionPointData
    {
        public Guid Id;
        [MarshalAs( UnmanagedType.Interface )]
        public IStream Stream;
    }

    [ComConversionLoss]
    public struct StreamInfoData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    public struct PropertyKeyData
    {
        public di Id;
        public ushort Index;
    }

    /// <summary>
    /// Wraps a single 64-bit value; QuadPart is the whole value, matching the native large-integer
    /// layout.
    /// </summary>
    public struct LargeIntegerData
    {
        public long QuadPart;
    }

    [ComConversionLoss]
    public struct EnumeratorData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Items;
    }

    [ComConversionLoss]
    public struct EnumeratorInfoData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Items;
    }

    /// <summary>
    /// Width and Height are 16-bit, so a plane wider or taller than 65535 cannot be described.
    /// Stride and Size describe the unmanaged Buffer.
    /// </summary>
    [ComConversionLoss]
    public struct BitmapPlaneData
    {
        public ushort Width;
        public ushort Height;
        public uint Stride;
        public uint Size;
        public OptionData Option;
        [ComConversionLoss]
        public IntPtr Buffer;
    }

    [ComConversionLoss]
    public struct PlaneInfoData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    /// <summary>
    /// UnmanagedType.LPWStr marshals Name as a pointer to a null-terminated UTF-16 string. All
    /// fields keep their declaration order, because C# structs default to sequential layout.
    /// </summary>
    public struct ImageFrameData
    {
        public Guid Id;
        public uint Width;
        public uint Height;
        public int Left;
        public int Top;
        [MarshalAs( UnmanagedType.LPWStr )]
        public string Name;
        public uint Flags;
        public ds Kind;
        public ushort Value1;
        public ushort Value2;
        public ushort Value3;
        public ushort Value4;
        public ushort Value5;
        public ushort Value6;
        public ushort Value7;
        public ushort Value8;
        public PropertyKeyData Key;
        public dr Extra;
    }

    public struct PointDoubleData
    {
        public double X;
        public double Y;
    }

    [ComConversionLoss]
    public struct RegionData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    [ComConversionLoss]
    public struct RangeData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    /// <summary>
    /// The field order Blue, Green, Red, Alpha matches the in-memory byte order of a 32bpp BGRA
    /// pixel, so one value lines up with one pixel of that format.
    /// </summary>
    public struct ColorBytesData
    {
        public byte Blue;
        public byte Green;
        public byte Red;
        public byte Alpha;
    }

    /// <summary>
    /// Under explicit layout both fields sit at offset 0 and share the same four bytes, so writing
    /// First = 5 makes Second read 5 as well.
    /// </summary>
    [StructLayout( LayoutKind.Explicit )]
    public struct OverlayUnionData
    {
        [FieldOffset( 0 )]
        public int First;
        [FieldOffset( 0 )]
        public int Second;
    }

    public struct MetadataEntryData
    {
        public Guid Id;
        public uint Size;
        public db Type;
        public ushort Value1;
        public ushort Value2;
        public ushort Value3;
    }

    public struct PropertyData
    {
        public int Id;
        public m Value;
    }

    [ComConversionLoss]
    public struct ItemDataInfo
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    [ComConversionLoss]
    public struct ViewData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    /// <summary>
    /// Name is marshaled as an LPWStr pointer, so a null string is passed as a null pointer.
    /// </summary>
    public struct ContainerData
    {
        public int Id;
        [MarshalAs( UnmanagedType.LPWStr )]
        public string Name;
        public bs Kind;
        public PropertyValueData Property;
        public ushort Flags;
        public bp Extra;
    }

    [ComConversionLoss]
    public struct NotifyData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    /// <summary>
    /// Source and Target are raw unmanaged pointers, with Count alongside them; the struct holds
    /// only the addresses, not the data.
    /// </summary>
    [ComConversionLoss]
    public struct ConversionData
    {
        public du SourceFormat;
        public uint Count;
        [ComConversionLoss]
        public IntPtr Source;
        [ComConversionLoss]
        public IntPtr Target;
        public du TargetFormat;
    }

    /// <summary>
    /// CopyPixels receives this rectangle by reference in this file, with its fields laid out
    /// sequentially as X, Y, Width, Height. CopyPixelsFromMemory and LoadBitmap always fill it with
    /// origin 0,0 and the full frame size.
    /// </summary>
    public struct RectangleData
    {
        public int X;
        public int Y;
        public int Width;
        public int Height;
    }

    public struct OptionData
    {
        public uint Value;
        public dk Kind;
    }

    [ComConversionLoss]
    public struct LayoutData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    [ComConversionLoss]
    public struct ResultData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }

    [ComConversionLoss]
    public struct ExtentData
    {
        public du Format;
        public uint Count;
        [ComConversionLoss]
        public IntPtr Source;
        [ComConversionLoss]
        public IntPtr Target;
        public int Extent;
    }

    /// <summary>
    /// Count travels with the unmanaged Data pointer. Marshaling copies only the pointer value, not
    /// the data it addresses.
    /// </summary>
    [ComConversionLoss]
    public struct HandleData
    {
        public uint Count;
        [ComConversionLoss]
        public IntPtr Data;
    }
}
