using System;
using System.Runtime.InteropServices;

/// <summary>
/// The Windows Imaging Component interfaces ImageCodecs calls. Each interface keeps the native
/// method order; the slots this code never calls are skipped with _VtblGap entries.
/// </summary>
internal static partial class ImageCodecs
{
    public enum WICDecodeOptions
    {
        WICDecodeMetadataCacheOnDemand = 0,
        WICDecodeMetadataCacheOnLoad = 1
    }

    public enum WICBitmapDitherType
    {
        WICBitmapDitherTypeNone = 0
    }

    public enum WICBitmapPaletteType
    {
        WICBitmapPaletteTypeCustom = 0
    }

    public enum WICEncoderCacheOption
    {
        WICBitmapEncoderCacheInMemory = 0,
        WICBitmapEncoderCacheTempFile = 1,
        WICBitmapEncoderNoCache = 2
    }

    [ComImport, Guid( "ec5ec8a9-c395-4314-9c77-54d7a935ff70" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public interface IWICImagingFactory
    {
        void _VtblGap1_1();
        IWICBitmapDecoder CreateDecoderFromStream( IWICStream stream, ref Guid vendor, WICDecodeOptions options );
        void _VtblGap2_5();
        void CreateFormatConverter( out IWICFormatConverter converter );
        void _VtblGap3_3();
        void CreateStream( out IWICStream stream );
    }

    [ComImport, Guid( "135FF860-22B7-4ddf-B0F6-218F4F299A43" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public unsafe interface IWICStream
    {
        // The eleven IStream methods and InitializeFromIStream.
        void _VtblGap1_12();
        void InitializeFromFilename( [MarshalAs( UnmanagedType.LPWStr )] string fileName, uint desiredAccess );
        void InitializeFromMemory( byte* buffer, uint size );
    }

    [ComImport, Guid( "00000120-a8f2-4877-ba0a-fd2b6645fb94" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public interface IWICBitmapSource
    {
        void GetSize( out uint width, out uint height );
        void GetPixelFormat( out Guid pixelFormat );
        void _VtblGap1_2();
        void CopyPixels( ref RectangleData rect, uint stride, uint bufferSize, IntPtr buffer );
    }

    [ComImport, Guid( "3B16811B-6A43-4ec9-A813-3D930C13B940" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public interface IWICBitmapFrameDecode : IWICBitmapSource
    {
        new void GetSize( out uint width, out uint height );
        new void GetPixelFormat( out Guid pixelFormat );
        new void _VtblGap1_2();
        new void CopyPixels( ref RectangleData rect, uint stride, uint bufferSize, IntPtr buffer );
    }

    [ComImport, Guid( "00000301-a8f2-4877-ba0a-fd2b6645fb94" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public interface IWICFormatConverter : IWICBitmapSource
    {
        new void GetSize( out uint width, out uint height );
        new void GetPixelFormat( out Guid pixelFormat );
        new void _VtblGap1_2();
        new void CopyPixels( ref RectangleData rect, uint stride, uint bufferSize, IntPtr buffer );
        void Initialize( IWICBitmapSource source, ref Guid destinationFormat, WICBitmapDitherType dither, IWICPalette palette, double alphaThresholdPercent, WICBitmapPaletteType paletteTranslate );
    }

    [ComImport, Guid( "00000040-a8f2-4877-ba0a-fd2b6645fb94" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public interface IWICPalette
    {
    }

    [ComImport, Guid( "9EDDE9E7-8DEE-47ea-99DF-E6FAF2ED44BF" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public interface IWICBitmapDecoder
    {
        void _VtblGap1_1();
        void Initialize( IWICStream stream, WICDecodeOptions options );
        void _VtblGap2_8();
        void GetFrame( uint index, out IWICBitmapFrameDecode frame );
    }

    [ComImport, Guid( "00000103-a8f2-4877-ba0a-fd2b6645fb94" ), InterfaceType( ComInterfaceType.InterfaceIsIUnknown )]
    public interface IWICBitmapEncoder
    {
        void Initialize( IWICStream stream, WICEncoderCacheOption cacheOption );
    }

    public static partial class CodecRegistry
    {
        /// <summary>
        /// Returns a new instance of the first encoder in the fixed list that lists the
        /// extension, or null when none does.
        /// </summary>
        public static IWICBitmapEncoder FindEncoder( string extension )
        {
            string upperExtension = extension.ToUpper();
            foreach( EncoderInfo encoderInfo in GetEncoderInfos() )
            {
                if( encoderInfo.GetExtensions().Contains( upperExtension ) )
                {
                    Type encoderType = Type.GetTypeFromCLSID( new Guid( encoderInfo.GetClsid() ), true );
                    return ( IWICBitmapEncoder )Activator.CreateInstance( encoderType );
                }
            }
            return null;
        }
    }

    // Field types of the interop structures below ImageCodecs; no code reads these fields.
    public struct bj { }
    public struct bp { }
    public struct bs { }
    public struct ch { }
    public struct ct { }
    public struct db { }
    public struct di { }
    public struct dk { }
    public struct dm { }
    public struct dr { }
    public struct ds { }
    public struct du { }
    public struct eb { }
    public struct m { }
}
