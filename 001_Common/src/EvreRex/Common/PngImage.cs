/*
 * Loads a PNG image from a file, an assembly resource, a byte array or a memory stream and draws
 * it onto a Graphics surface, optionally scaled or zoomed. Off Windows CE the image is held as a
 * System.Drawing Bitmap. On Windows CE the static constructor picks one decoder for the whole
 * process, and the image is then held either as an Imaging API COM image or as compressed bytes in
 * imageLoadedBuffer that are decoded into imageUnzippedBuffer for the PNGNative.dll draw and
 * resize functions. Each of the four public load methods first releases the current image and
 * forgets the previous source, then loads, then records the size through SetImageSize; Draw
 * decodes lazily whenever no pixels are held. The remembered source lets Reload restore the
 * unscaled image, which ZoomFactor and DecodeOnDrawing rely on before rescaling or dropping
 * decoded pixels.
 */
namespace EvreRex.Common
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using EvreRex.Common.AlphaImage;
    using EvreRex.Common.Environment;

    /// <summary>
    /// Derives from Component so it can sit in a designer; the ShouldSerializeX and ResetX method
    /// pairs follow the designer's naming convention and decide which properties are written to
    /// generated code and how the property grid resets them. Property changes that matter to the
    /// designer raise PropertyChanged.
    /// </summary>
    public class PngImage : Component, INotifyPropertyChanged
    {
        /// <summary>
        /// Shared by every instance and created lazily by GetImagingFactory.
        /// ReleaseCurrentImageManagedResources, which Dispose of any instance runs, releases it and
        /// sets it to null, so the next GetImagingFactory call creates a new one.
        /// </summary>
        private static IImagingFactory imagingFactory;

        /// <summary>
        /// Assigned only by InitDecoder from the static constructor and read by every load, draw,
        /// reload and release method to pick its branch; it stays None off Windows CE.
        /// </summary>
        private static PngDecoder pngDecoder;

        /// <summary>
        /// Win32 file functions from the Windows CE core library; only LoadImageFromFilePng uses
        /// them, to read a PNG file's raw bytes straight into unmanaged memory without a managed
        /// copy.
        /// </summary>
        [DllImport("coredll.dll", EntryPoint = "CreateFile")]
        private static extern IntPtr CreateFile(
            string lpFileName,
            uint dwDesiredAccess,
            uint dwShareMode,
            uint lpSecurityAttributes,
            uint dwCreationDisposition,
            uint dwFlagsAndAttributes,
            int hTemplateFile);

        [DllImport("coredll.dll", EntryPoint = "ReadFile")]
        private static unsafe extern bool ReadFile(IntPtr hFile,
                                                   void* pBuffer,
                                                   int NumberOfBytesToRead,
                                                   int* pNumberOfBytesRead,
                                                   int Overlapped);

        [DllImport("coredll.dll", EntryPoint = "CloseHandle")]
        private static extern bool CloseHandle(IntPtr hObject);

        /// <summary>
        /// Decodes the compressed PNG in pDataBuffer into the caller-allocated buffer at
        /// ptrDecodedImageBuffer and reports the decoded width, height, buffer length and channel
        /// count. The callers treat 0 as success and any other return value as an error code to put
        /// in the exception message.
        /// </summary>
        [DllImport("PNGNative.dll", EntryPoint = "DecodeImage", SetLastError = true)]
        private static extern int DecodeImage(
            IntPtr pDataBuffer,
            int bufferSize,
            IntPtr ptrDecodedImageBuffer,
            out uint imageWidth,
            out uint imageHeight,
            out uint decodedBufferLength,
            out uint imageChannelCount);

        /// <summary>
        /// Scaled draw functions that stretch the decoded buffer into destRect on a device context.
        /// DrawPng calls the three without a WIC suffix and DrawPngWic the three with one, choosing
        /// by ResizeAlgorithm; their return values are not checked.
        /// </summary>
        [DllImport("PNGNative.dll", EntryPoint = "DrawImage", SetLastError = true)]
        private static extern int DrawImage(DrawImageScaledParams drawingParameters);

        [DllImport("PNGNative.dll", EntryPoint = "DrawImageBicubic", SetLastError = true)]
        private static extern int DrawImageBicubic(DrawImageScaledParams drawingParameters);

        [DllImport("PNGNative.dll", EntryPoint = "DrawImageBilinear", SetLastError = true)]
        private static extern int DrawImageBilinear(DrawImageScaledParams drawingParameters);

        [DllImport("PNGNative.dll", EntryPoint = "DrawImageWic", SetLastError = true)]
        private static extern int DrawImageWic(DrawImageScaledParams drawingParameters);

        [DllImport("PNGNative.dll", EntryPoint = "DrawImageBilinearWIC", SetLastError = true)]
        private static extern int DrawImageBilinearWIC(DrawImageScaledParams drawingParameters);

        [DllImport("PNGNative.dll", EntryPoint = "DrawImageBicubicWIC", SetLastError = true)]
        private static extern int DrawImageBicubicWIC(DrawImageScaledParams drawingParameters);

        /// <summary>
        /// Unscaled draw functions that copy the decoded buffer to a point on the device context;
        /// used only when the destination rectangle has exactly the width and height of Size.
        /// </summary>
        [DllImport("PNGNative.dll", EntryPoint = "DrawImageUnscaled", SetLastError = true)]
        private static extern int DrawImageUnscaled(DrawImageParams drawingParameters);

        [DllImport("PNGNative.dll", EntryPoint = "DrawImageUnscaledWic", SetLastError = true)]
        private static extern int DrawImageUnscaledWic(DrawImageParams drawingParameters);

        /// <summary>
        /// Resize a decoded buffer into a second buffer of the destination size using the algorithm
        /// in the name; ZoomImage is the only caller.
        /// </summary>
        [DllImport("PNGNative.dll", EntryPoint = "NativeResize_NearestNeighbour", SetLastError = true)]
        private static extern bool NativeResize_NearestNeighbour(NativeResizeParameters resizeParameters);

        [DllImport("PNGNative.dll", EntryPoint = "NativeResize_Bilinear", SetLastError = true)]
        private static extern bool NativeResize_Bilinear(NativeResizeParameters resizeParameters);

        [DllImport("PNGNative.dll", EntryPoint = "NativeResize_Bicubic", SetLastError = true)]
        private static extern bool NativeResize_Bicubic(NativeResizeParameters resizeParameters);

        /// <summary>
        /// Reads width, height and channel count from the PNG header without decoding pixels; 0
        /// means success, and SetImageSize turns several other codes into specific messages.
        /// </summary>
        [DllImport("PNGNative.dll", EntryPoint = "GetImageInfo", SetLastError = true)]
        private static extern int GetImageInfo(
            IntPtr ptrPngBuffer,
            int bufferLength,
            out uint width,
            out uint height,
            out uint channelCount);

        /// <summary>
        /// The image loaded through System.Drawing when PNG decoding is not available.
        /// </summary>
        private Bitmap imageFromDesignerMedia;

        /// <summary>
        /// Stores the loaded png image buffer.
        /// </summary>
        private NativeBuffer imageLoadedBuffer;

        /// <summary>
        /// Stores the decoded and unzipped image.
        /// This buffer is drawn to the screen.
        /// </summary>
        private NativeBuffer imageUnzippedBuffer;

        /// <summary>
        /// The file name assigned through the ImageFromFile property.
        /// </summary>
        private string imageFromFileFileName;

        /// <summary>
        /// The resource name assigned through the ImageFromResx property.
        /// </summary>
        private string imageFromResxResourceName;

        /// <summary>
        /// The byte array the image was loaded from.
        /// </summary>
        private byte[] imageFromByteArray;

        /// <summary>
        /// The file name the image was loaded from, used when reloading the image.
        /// </summary>
        private string loadedFileName;

        /// <summary>
        /// The origin assembly of loaded image.
        /// </summary>
        private Assembly imageFromResxOriginAssembly;

        /// <summary>
        /// The resource name of the loaded Image resource in its Assembly.
        /// </summary>
        private string imageFromResxResourceNameInternal;

        /// <summary>
        /// The stream of the loaded image.
        /// </summary>
        private MemoryStream imageFromMemoryStream;

        /// <summary>
        /// The loaded image object when using ImagingAPI.
        /// </summary>
        private IImage imagingApiImage;

        /// <summary>
        /// Stores wether the the object has released its resources or it is in Disposing state.
        /// </summary>
        private bool isDisposed;

        /// <summary>
        /// The imageUnzippedBuffer's stride.
        /// </summary>
        private int loadedImageStride;

        /// <summary>
        /// Represents the number of channels of the current image. The value of this variable is set when loading
        /// each new image.
        /// </summary>
        private int loadedImageChanels;

        /// <summary>
        /// Stores wether the color deph of the image used should be reduced so that a color key
        /// can be set for transparency. This is always needed for correct image display when the image
        /// is loaded on drawing.
        /// </summary>
        private bool useColorKey;

        /// <summary>
        /// Stores wether the image is decoded only when drawing.
        /// </summary>
        private bool decodeOnDrawing;

        /// <summary>
        /// The size of the loaded image, scaled or not.
        /// Call Size property to access this value.
        /// </summary>
        private Size pngImageSize;

        /// <summary>
        /// The name of the png instance.
        /// </summary>
        private string pngname;

        /// <summary>
        /// Selects the native scaler that ZoomImage, DrawPng and DrawPngWic call. Only
        /// NearestNeighbour, Bilinear and Bicubic are matched in their switch statements, and any
        /// other value leaves them without a call, so nothing is resized or drawn.
        /// </summary>
        private ResizeAlgorithmEnum resizeAlgorithm;

        /// <summary>
        /// Current scale relative to LoadedSize, where 1 means unscaled; it changes only through
        /// ZoomFactor, and Draw frees decoded pixels after drawing only while it is 1.
        /// </summary>
        private float zoomFactor;

        /// <summary>
        /// The original size of the loaded image.
        /// </summary>
        private Size loadedImageSize;

        /// <summary>
        /// Backend used for PNG images. InitDecoder leaves None off Windows CE, where Bitmap paths
        /// are used instead, and on Windows CE when no backend is found, in which case loads, draws
        /// and reloads throw an unsupported-decoder exception.
        /// </summary>
        public enum PngDecoder
        {
            None = 0,
            /// <summary>
            /// The COM Imaging API decodes and draws the image itself; no pixel buffer is kept, so
            /// ZoomFactor refuses to change the zoom.
            /// </summary>
            ImagingApi = 1,
            /// <summary>
            /// ImageCodecs reads the header and copies the pixels out of the compressed bytes;
            /// drawing uses the WIC-suffixed PNGNative.dll functions.
            /// </summary>
            WIC = 2,
            /// <summary>
            /// PNGNative.dll's GetImageInfo and DecodeImage decode the compressed bytes and the
            /// unsuffixed native functions draw them; InitDecoder tries this backend first.
            /// </summary>
            LibPNG = 3
        }

        /// <summary>
        /// Backing delegate for the PropertyChanged event; OnPropertyChanged invokes it with this
        /// instance as sender.
        /// </summary>
        private PropertyChangedEventHandler mPropertyChanged;

        /// <summary>
        /// Initializes a new PngImage.
        /// </summary>
        public PngImage()
        {
            // Fields not set here keep their defaults: useColorKey is false, and loadedImageStride
            // and loadedImageChanels are 0 until a load or decode fills them.
            this.isDisposed = false;
            this.imageFromFileFileName = string.Empty;
            this.loadedFileName = string.Empty;
            this.imageFromByteArray = null;
            this.imageFromResxResourceName = string.Empty;
            this.imageFromResxOriginAssembly = null;
            this.imageFromResxResourceNameInternal = string.Empty;
            this.imageFromMemoryStream = null;
            this.decodeOnDrawing = false;
            this.pngImageSize = Size.Empty;
            this.pngname = string.Empty;
            // Nearest neighbour and a zoom of 1 are the starting scaling state; ZoomFactor
            // compares the current factor against 1 to decide whether Reload must restore the
            // unscaled image before rescaling.
            this.resizeAlgorithm = ResizeAlgorithmEnum.NearestNeighbour;
            this.zoomFactor = 1f;
            this.loadedImageSize = Size.Empty;
        }

        /// <summary>
        /// Runs once before the type is first used, so the decoder is fixed for the life of the
        /// process and shared by all instances.
        /// </summary>
        static PngImage()
        {
            PngImage.InitDecoder();
        }

        public event PropertyChangedEventHandler PropertyChanged
        {
            // Synchronized locks on this instance, so subscriptions and unsubscriptions from
            // different threads do not overwrite each other's changes to the combined delegate.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.mPropertyChanged += value;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.mPropertyChanged -= value;
            }
        }

        [Obsolete("Please remove this line from code, transparent PNG-s are supported, no color key needed.")]
        public bool UseColorKey
        {
            get
            {
                return this.useColorKey;
            }

            set
            {
                if (this.useColorKey != value)
                {
                    this.useColorKey = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("UseColorKey"));
                }
            }
        }
		
        /// <summary>
        /// Returning false keeps the designer from writing UseColorKey into generated code, so a
        /// value set in the property grid is not persisted.
        /// </summary>
        protected virtual bool ShouldSerializeUseColorKey()
        {

            return false;
        }

        protected virtual void ResetUseColorKey()
        {

            this.UseColorKey = false;
        }

        public string ImageFromResx
        {
            get
            {
                // A null name reads back as an empty string, so callers and
                // ShouldSerializeImageFromResx never see null.
                if (this.imageFromResxResourceName != null)
                {
                    return this.imageFromResxResourceName;
                }

                return string.Empty;
            }

            set
            {
                // Assembly.GetCallingAssembly gives the assembly of the code that called this
                // setter, so the resource is looked up there. LoadImageFromAssembly stores the
                // name before loading, so if loading throws the new name is already set but
                // PropertyChanged is not raised.
                this.LoadImageFromAssembly(Assembly.GetCallingAssembly(), value);
                this.OnPropertyChanged(new PropertyChangedEventArgs("ImageFromResx"));
            }
        }
		
        /// <summary>
        /// Written to designer code only when a resource name is set.
        /// </summary>
        protected virtual bool ShouldSerializeImageFromResx()
        {

            return !string.IsNullOrEmpty(this.ImageFromResx);
        }

        /// <summary>
        /// Releases the image and every remembered source before clearing the name; the file name
        /// needs no clearing because LoadImageFromAssembly emptied it when the resource was
        /// assigned.
        /// </summary>
        protected virtual void ResetImageFromResx()
        {

            this.ReleaseCurrentImageResources();
            this.ResetImageSources();
            this.imageFromResxResourceName = string.Empty;
            this.OnPropertyChanged(new PropertyChangedEventArgs("ImageFromResx"));
        }
		
        public string ImageFromFile
        {
            get
            {
                if (this.imageFromFileFileName != null)
                {
                    return this.imageFromFileFileName;
                }

                return string.Empty;
            }

            set
            {
                // Clearing the resource name first makes ShouldSerializeImageFromResx return false
                // once a file is assigned, so only one source is persisted. The file name is
                // stored before loading, so it stays set even when LoadImageFromFile throws, and
                // PropertyChanged is then not raised.
                this.imageFromResxResourceName = string.Empty;
                this.imageFromFileFileName = value;
                this.LoadImageFromFile(value);
                this.OnPropertyChanged(new PropertyChangedEventArgs("ImageFromFile"));
            }
        }
		
        protected virtual bool ShouldSerializeImageFromFile()
        {

            return !string.IsNullOrEmpty(this.ImageFromFile);
        }

        protected virtual void ResetImageFromFile()
        {

            // Clears both designer-facing names along with the loaded image and the remembered
            // sources.
            this.ReleaseCurrentImageResources();
            this.ResetImageSources();
            this.imageFromResxResourceName = string.Empty;
            this.imageFromFileFileName = string.Empty;
            this.OnPropertyChanged(new PropertyChangedEventArgs("ImageFromFile"));
        }

        /// <summary>
        /// Gets or sets wether the image is unzipped and prepared for drawing.
        /// If true, all needed data is unzipped when loading the image.
        /// If it set to true when the image is already loaded, data is unzipped.
        /// When drawing, if this property is true, when assigning new Size we need
        /// to reload the image from its source (ipmort is imageFromFileFileName) or
        /// we can use the unzipped image buffer to reload the image.
        /// </summary>
        public bool DecodeOnDrawing
        {
            get
            {
                return this.decodeOnDrawing;
            }

            set
            {
                if (this.decodeOnDrawing != value)
                {
                    // Enabling runs Reload while the flag is still false. With LibPNG or WIC,
                    // decoding with the flag false frees the compressed bytes, so Reload brings
                    // them back and drops the decoded pixels, leaving the source that later draws
                    // decode again. Disabling reloads nothing; the compressed bytes are then freed
                    // by the next decode.
                    if (!this.decodeOnDrawing)
                    {
                        if (value)
                        {
                            this.Reload();
                        }
                    }

                    this.decodeOnDrawing = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("DecodeOnDrawing"));
                    return;
                }
            }
        }

        /// <summary>
        /// Method to support visual studio to get or set the DecodeOnDrawing value in design mode.
        /// </summary>
        /// <returns></returns>
		
        protected virtual bool ShouldSerializeDecodeOnDrawing()
        {

            // Persisted only when true, since false is the default that ResetDecodeOnDrawing
            // restores.
            return this.DecodeOnDrawing;
        }

        /// <summary>
        /// Method used by visual studio to set the value of the DecodeOnDrawing property.
        /// </summary>
		
        protected virtual void ResetDecodeOnDrawing()
        {

            this.DecodeOnDrawing = false;
        }

        /// <summary>
        /// Original size recorded when the image was loaded; ZoomImage scales from it and never
        /// changes it, whereas Size reflects the zoomed image.
        /// </summary>
        public Size LoadedSize
        {
            get
            {
                return this.loadedImageSize;
            }
        }

        /// <summary>
        /// Read-only sizes are never written to designer code; they are recomputed on every load.
        /// </summary>
        protected virtual bool ShouldSerializeLoadedSize()

        {
            return false;

        }

        public Size Size
        {
            get
            {
                // Off Windows CE with a bitmap loaded the bitmap's own size is returned; otherwise
                // pngImageSize, which SetImageSize, each decode and ZoomImage update, so after a
                // zoom of 2 on a 100x60 image it reads 200x120. Off Windows CE without a bitmap it
                // stays Size.Empty.
                if (this.IsCurrentOsSupported() && this.ImageInDesignerOnly != null)
                {
                    return this.ImageInDesignerOnly.Size;
                }

                return this.pngImageSize;
            }
        }

        protected virtual bool ShouldSerializeSize()

        {
            return false;

        }

        public virtual ResizeAlgorithmEnum ResizeAlgorithm
        {
            get
            {
                return this.resizeAlgorithm;
            }

            set
            {
                // No notification or redraw happens here; the new algorithm applies at the next
                // Draw whose rectangle differs from Size and at the next zoom change.
                this.resizeAlgorithm = value;
            }
        }

        public string Name
        {
            get
            {
                return this.pngname;
            }

            set
            {
                // PropertyChanged fires only when the name actually changes.
                if (this.pngname != value)
                {
                    this.pngname = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("Name"));
                }
            }
        }
		
        protected virtual bool ShouldSerializeName()
        {

            return !string.IsNullOrEmpty(this.Name);
        }

        protected virtual void ResetName()
        {

            this.Name = string.Empty;
        }

        public virtual Bitmap ImageInDesignerOnly
        {
            get
            {
                // Always null on Windows CE, so the Bitmap paths in Size and Draw are skipped
                // there.
                if (this.IsCurrentOsSupported())
                {
                    return this.imageFromDesignerMedia;
                }

                return null;
            }

            set
            {
                // The setter does nothing on Windows CE. Off it, the previous bitmap is disposed
                // before the new one is stored, so the property owns whatever bitmap is assigned
                // and callers must not keep using the old one.
                if (this.IsCurrentOsSupported())
                {
                    if (this.imageFromDesignerMedia != null)
                    {
                        this.imageFromDesignerMedia.Dispose();
                        this.imageFromDesignerMedia = null;
                    }

                    this.imageFromDesignerMedia = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("ImageInDesignerOnly"));
                }
            }
        }

        /// <summary>
        /// The bitmap is rebuilt from ImageFromFile or ImageFromResx, so it is not written to
        /// designer code.
        /// </summary>
        protected virtual bool ShouldSerializeImageInDesignerOnly()
        {

            return false;
        }

        #region Import functions

        /// <summary>
        /// This functions loads an image from the file system, given the complete path to the image.
        /// This function will release the resources of any previously loaded image.
        /// </summary>
        /// <param name="fileName">Absolute path to the image file.</param>
        public void LoadImageFromFile(string fileName)
        {
            // Release first, then forget the old source, so a failed load leaves no image and
            // nothing for Reload to return to.
            this.ReleaseCurrentImageResources();
            this.ResetImageSources();

            // if current os is not supported, load image for designer media file.
            if (this.IsCurrentOsSupported())
            {
                // Off Windows CE only the file name part is kept and handed to GetMediaFilePath,
                // so any directory in fileName is ignored: for Images\logo.png the lookup is done
                // for logo.png.
                string mediaFileName = string.Empty;
                try
                {
                    mediaFileName = Path.GetFileName(fileName);
                }
                catch (Exception ex)
                {
                    throw new Exception("Invalid file name reference.", ex);
                }

                if (string.IsNullOrEmpty(mediaFileName))
                {
                    throw new Exception("Empty file name received while trying to load the image from unsupported environment.");
                }

                // load from media folder
                bool imageLoadSucceeded = false;
                string mediaFilePath = this.GetMediaFilePath(mediaFileName);
                if (!string.IsNullOrEmpty(mediaFilePath) && File.Exists(mediaFilePath))
                {
                    // Any failure to find or open the media file ends in the exception below; the
                    // Bitmap error itself is not passed on.
                    try
                    {
                        this.ImageInDesignerOnly = new Bitmap(mediaFilePath);
                        // Only loadedImageSize is recorded here; off Windows CE loadedFileName
                        // stays cleared by ResetImageSources.
                        this.loadedImageSize = this.ImageInDesignerOnly.Size;
                        imageLoadSucceeded = true;
                    }
                    catch
                    {
                        imageLoadSucceeded = false;
                    }
                }

                if (!imageLoadSucceeded)
                {
                    throw new Exception("Failed to load image from file " + mediaFilePath +
                        ". This happens when loading an image when debugging, in environment where PNG image decoding is not supported.");
                }
            }
            else
            {
                // On Windows CE the name is resolved against the application folder; Path.Combine
                // returns fileName unchanged when it is already rooted.
                string absoluteFilePath = GetAbsolutePath(fileName);

                if (pngDecoder == PngDecoder.ImagingApi)
                {
                    // The Imaging API opens and parses the file itself; a non-zero HRESULT or a
                    // null image counts as failure.
                    uint hresult =
                        (uint)GetImagingFactory().CreateImageFromFile(absoluteFilePath,
                                                                  out imagingApiImage);
                    if (hresult != 0 || imagingApiImage == null)
                    {
                        this.loadedFileName = string.Empty;
                        throw new Exception("Can't create image instance from file " +
                            absoluteFilePath + " .");
                    }
                    else
                    {
                        // The unresolved name is remembered, and Reload combines it with the
                        // application folder again.
                        this.loadedFileName = fileName;
                    }
                }
                else if (pngDecoder == PngDecoder.LibPNG
                         || pngDecoder == PngDecoder.WIC)
                {
                    // Load image from file system with according methods.
                    if (this.LoadImageFromFilePng(absoluteFilePath))
                    {
                        // Only the compressed bytes are read and the header checked here; pixels
                        // are decoded at the first Draw or zoom.
                        this.loadedFileName = fileName;
                    }
                    else
                    {
                        this.loadedFileName = string.Empty;
                        throw new Exception("Failed to load image from file system.");
                    }
                }
                else
                {
                    throw new Exception("Unsupported PNG decoder type.");
                }

                // Records LoadedSize and Size from the Imaging API image or the PNG header, and
                // throws PngImageLoadException when neither is available.
                this.SetImageSize();
            }
        }

        /// <summary>
        /// This function use the given assembly to locate and load a PNG image
        /// with the given resource name. This function will release the resources
        /// of any previously loaded image
        /// WinCe environments: used for setting ImageFromResx property when designing the component.
        /// </summary>
        /// <param name="callingAssembly">The assembly to be used to load the resource.</param>
        /// <param name="resourceName">Name of the image resource to load.</param>
		
        public virtual void SetImageFromResx(Assembly callingAssembly, string resourceName)
        {
            // Unlike the ImageFromResx setter, the assembly is given explicitly and no
            // PropertyChanged is raised; being virtual, a derived class can replace it.
            this.LoadImageFromAssembly(callingAssembly, resourceName);
        }

        /// <summary>
        /// This function use the given assembly to locate and load a PNG image
        /// with the given resource name. This function will release the resources
        /// of any previously loaded image.
        /// </summary>
        /// <param name="resourceAssembly">The assembly to be used to load the resource.</param>
        /// <param name="resourceName">Name of the image resource to load.</param>
        public void LoadImageFromAssembly(Assembly resourceAssembly, string resourceName)
        {
            this.ReleaseCurrentImageResources();
            this.ResetImageSources();
            // Both designer-facing names are set before loading, so ImageFromFile reads empty and
            // ImageFromResx reads the new name even when loading then throws.
            this.imageFromFileFileName = string.Empty;
            this.imageFromResxResourceName = resourceName;

            // if current os is not supported, load image for designer media file.
            if (this.IsCurrentOsSupported())
            {
                // Off Windows CE the designer media file for resourceName is tried first and the
                // embedded resource second. The resource is used only when GetMediaFilePath throws
                // or the file does not exist; a media file that exists but cannot be opened as a
                // bitmap is not retried from the resource and ends in the exception below.
                string mediaFilePath = string.Empty;
                bool imageLoadSucceeded = false;
                bool designerMediaLoadFailed = false;

                try
                {
                    mediaFilePath = this.GetMediaFilePath(resourceName);
                }
                catch
                {
                    // try to load from assembly.
                    designerMediaLoadFailed = true;
                }

                if (!designerMediaLoadFailed)
                {
                    if (File.Exists(mediaFilePath))
                    {
                        try
                        {
                            this.ImageInDesignerOnly = new Bitmap(mediaFilePath);
                            imageLoadSucceeded = true;
                        }
                        catch
                        {
                            imageLoadSucceeded = false;
                        }
                    }
                    else
                    {
                        designerMediaLoadFailed = true;
                    }
                }

                string manifestResourceName = string.Empty;

                if (designerMediaLoadFailed && !imageLoadSucceeded)
                {
                    try
                    {
                        // GetManifestResourceName returns an empty string rather than throwing
                        // when nothing matches, so the stream below is opened only for a non-empty
                        // name.
                        manifestResourceName = this.GetManifestResourceName(resourceAssembly, resourceName);
                        imageLoadSucceeded = true;
                    }
                    catch
                    {
                        imageLoadSucceeded = false;
                    }
                }

                if (imageLoadSucceeded && !string.IsNullOrEmpty(manifestResourceName) && resourceAssembly != null)
                {
                    try
                    {
                        // Any failure opening the stream or building the Bitmap turns into the
                        // exception below.
                        Stream imageStream = resourceAssembly.GetManifestResourceStream(manifestResourceName);
                        this.ImageInDesignerOnly = new Bitmap(imageStream);
                    }
                    catch
                    {
                        imageLoadSucceeded = false;
                    }
                }

                if (!imageLoadSucceeded)
                {
                    throw new Exception("Failed to load image from resource " + resourceName +
                        " in assembly " + resourceAssembly.FullName + " .");
                }

                // Only the original size is recorded; no source is remembered off Windows CE.
                this.loadedImageSize = this.ImageInDesignerOnly.Size;
            }
            else
            {
                // Load image on current os.
                if (pngDecoder == PngDecoder.ImagingApi)
                {
                    bool result = false;
                    MemoryStream resourceStream = null;

                    // The short resource name is resolved to the full manifest name first; a
                    // missing resource throws ResourceNotFoundException rather than
                    // PngImageLoadException.
                    string manifestResourceName = this.GetManifestResourceName(resourceAssembly, resourceName);

                    if (string.IsNullOrEmpty(manifestResourceName))
                    {
                        throw new ResourceNotFoundException("Resource with name " + resourceName + " could not be found.");
                    }

                    try
                    {
                        // The as cast yields null for any stream that is not a MemoryStream, which
                        // then counts as failure, because the bytes are taken from the stream's
                        // array.
                        resourceStream = resourceAssembly.GetManifestResourceStream(manifestResourceName) as MemoryStream;
                        result = true;
                    }
                    catch
                    {
                        result = false;
                    }

                    if (resourceStream != null && result == true)
                    {
                        // Starts at a non-zero value so that an exception thrown by
                        // CreateImageFromBuffer also fails the hresult check.
                        uint hresult = 0x80004003;
                        try
                        {
                            // GetBuffer returns the stream's whole underlying array, which can be
                            // longer than the data it holds; the full array length is passed to
                            // the factory.
                            byte[] imageBytes = resourceStream.GetBuffer();
                            hresult = (uint)GetImagingFactory().CreateImageFromBuffer(imageBytes, (uint)imageBytes.Length, BufferOptions.BufferDisposalFlagNone, out imagingApiImage);
                            result = true;

                        }
                        catch
                        {
                            result = false;
                        }

                        if (hresult != 0)
                        {
                            result = false;
                        }
                    }
                    else
                    {
                        result = false;
                    }

                    if (!result)
                    {
                        throw new PngImageLoadException("Can't create image from resource " +
                            resourceName + " in assembly " + resourceAssembly.FullName + " .");
                    }
                    else
                    {
                        // store assembly and image resource name for future references
                        // this is used for Reload() function that may be called when element size is changed.

                        this.imageFromResxOriginAssembly = resourceAssembly;
                        this.imageFromResxResourceNameInternal = resourceName;

                    }

                    // Reached only on success, since the failure branch throws first; the stream
                    // is not kept, so Reload reopens the resource from the assembly.
                    if (resourceStream != null)
                    {
                        resourceStream.Dispose();
                    }
                }
                else if (pngDecoder == PngDecoder.LibPNG ||
                         pngDecoder == PngDecoder.WIC)
                {
                    string manifestResourceName = this.GetManifestResourceName(resourceAssembly, resourceName);

                    if (string.IsNullOrEmpty(manifestResourceName))
                    {
                        throw new ResourceNotFoundException("Resource with name " + resourceName + " could not be found.");
                    }

                    // LoadImageFromAssemblyPng keeps the resource stream in imageFromMemoryStream
                    // and clears the two resource fields; they are set again just below, so after
                    // success both the stream and the assembly are remembered, and a LibPNG or WIC
                    // Reload prefers the stream.
                    if (this.LoadImageFromAssemblyPng(resourceAssembly, manifestResourceName))
                    {
                        // store assembly and image resource name for future references
                        // this is used for Reload() function that may be called when element size is changed.

                        this.imageFromResxOriginAssembly = resourceAssembly;
                        this.imageFromResxResourceNameInternal = resourceName;
                    }
                    else
                    {
                        // On failure both are cleared, so Reload cannot return to this resource.
                        this.imageFromResxOriginAssembly = null;
                        this.imageFromResxResourceNameInternal = string.Empty;

                        throw new PngImageLoadException("Failed loading image from resource " + resourceName + " in assembly "
                            + resourceAssembly.FullName + " .");
                    }
                }
                else
                {
                    throw new PngImageLoadException("Unsupported PNG decoder type.");
                }
            }

            // Runs on both platforms; off Windows CE it returns at once because the bitmap size
            // was already recorded.
            this.SetImageSize();
        }

        /// <summary>
        /// This function allows the PngImage object to load the source image from an array of bytes
        /// that holds the compressed PNG file data. This function will release the resources
        /// of any previously loaded image.
        /// </summary>
        /// <param name="sourceByteArray">The byte array that holds the compressed PNG file.</param>

        public void LoadImageFromArray(Byte[] sourceByteArray)
        {
            this.ReleaseCurrentImageResources();
            this.ResetImageSources();

            // if current os is not supported, load image for designer media file.
            if (this.IsCurrentOsSupported())
            {
                try
                {
                    // The bitmap is assigned to the field rather than through ImageInDesignerOnly,
                    // so no PropertyChanged is raised; the previous bitmap was already disposed by
                    // ReleaseCurrentImageResources. A null array makes the MemoryStream
                    // constructor throw, reported as the generic failure below.
                    using (MemoryStream memStream = new MemoryStream(sourceByteArray))
                    {
                        this.imageFromDesignerMedia = new Bitmap(memStream);
                        this.loadedImageSize = this.imageFromDesignerMedia.Size;
                    }
                }
                catch (Exception)
                {
                    throw new Exception("Failed to load image from buffer.");
                }
            }
            else
            {
                if (pngDecoder == PngDecoder.ImagingApi)
                {
                    uint hresult;
                    // Only the LibPNG and WIC branch below remembers the array for Reload; this
                    // branch keeps just the COM image.
                    hresult = (uint)GetImagingFactory().CreateImageFromBuffer(sourceByteArray,
                                                                          (uint)sourceByteArray.Length,
                                                                          BufferOptions.BufferDisposalFlagNone,
                                                                          out this.imagingApiImage);

                    if (hresult != 0)
                    {
                        throw new Exception("Can't create image object from buffer. CreateImageFromBuffer function failed with returned value " + hresult.ToString());
                    }
                }
                else if (pngDecoder == PngDecoder.LibPNG ||
                         pngDecoder == PngDecoder.WIC)
                {
                    // A null or empty array returns false and ends in the exception below without
                    // freeing or replacing any buffer.
                    if (this.LoadImageFromByteArrayPng(sourceByteArray))
                    {
                        // The caller's array is kept by reference for Reload, so changing its
                        // contents afterwards changes what a later Reload decodes.
                        this.imageFromByteArray = sourceByteArray;
                    }
                    else
                    {
                        this.imageFromByteArray = null;
                        throw new Exception("Can't decode PNG image from buffer.");
                    }
                }
                else
                {
                    throw new Exception("Unsupported PNG decoder type.");
                }

                this.SetImageSize();
            }
        }

        /// <summary>
        /// This method allows the PngImage obejct to load the source image from a MemoryStream that holds the
        /// compressed PNG image data. This function will release the resources of any previously
        /// loaded image.
        /// </summary>
        /// <param name="memoryStream">The MemoryStream holding the compressed PNG image stream.</param>
        public void LoadImageFromStream(MemoryStream memoryStream)
        {
            this.ReleaseCurrentImageResources();
            this.ResetImageSources();

            // if current os is not supported, load image for designer media file.
            if (this.IsCurrentOsSupported())
            {
                try
                {
                    // Assigned through ImageInDesignerOnly, so PropertyChanged is raised for the
                    // new bitmap.
                    this.ImageInDesignerOnly = new Bitmap(memoryStream);
                    this.loadedImageSize = this.ImageInDesignerOnly.Size;
                }
                catch (Exception exception)
                {
                    throw new Exception("Failed to load image from stream.", exception);
                }
            }
            else
            {
                if (pngDecoder == PngDecoder.ImagingApi)
                {
                    bool result = false;
                    byte[] streamBuffer = null;

                    try
                    {
                        streamBuffer = memoryStream.GetBuffer();
                        result = true;
                    }
                    catch
                    {
                        result = false;
                    }

                    if (result && streamBuffer != null)
                    {
                        // The HRESULT is not checked here; if imagingApiImage stays null,
                        // SetImageSize finds neither a COM image nor a source buffer and throws
                        // its invalid-state exception.
                        GetImagingFactory().CreateImageFromBuffer(streamBuffer,
                                                                    (uint)streamBuffer.Length,
                                                                     BufferOptions.BufferDisposalFlagNone,
                                                                     out this.imagingApiImage);
                    }
                }
                else if (pngDecoder == PngDecoder.LibPNG ||
                         pngDecoder == PngDecoder.WIC)
                {
                    bool result = false;
                    byte[] streamBuffer = null;

                    try
                    {
                        // GetBuffer throws for a MemoryStream whose buffer is not publicly
                        // visible; that is caught, nothing is loaded, and SetImageSize then throws
                        // its invalid-state exception.
                        streamBuffer = memoryStream.GetBuffer();
                        result = true;
                    }
                    catch
                    {
                        result = false;
                    }

                    if (result && streamBuffer != null)
                    {
                        if (this.LoadImageFromByteArrayPng(streamBuffer))
                        {
                            // The stream itself is kept for Reload, which reads its buffer again,
                            // and Dispose later disposes it.
                            this.imageFromMemoryStream = memoryStream;
                        }
                        else
                        {
                            this.imageFromMemoryStream = null;
                            throw new Exception("Can't decode PNG image from stream.");
                        }
                    }
                }
                else
                {
                    throw new Exception("Unsupported PNG decoder type.");
                }

                this.SetImageSize();
            }
        }

        #endregion Import functions

        #region Draw

        /// <summary>
        /// Use this method to draw an image on the utilizer control, in a specific area.
        /// In order to stretch the image in a specific way, modify the Size property before calling the Draw function.
        /// </summary>
        /// <param name="gfx">The destination graphics object on which the image will be drawn.</param>
        /// <param name="destinationRectangle">The rectangle in which to draw the image.</param>
        public void Draw(Graphics gfx, Rectangle destinationRectangle)
        {
            // Off Windows CE a loaded bitmap is stretched into the rectangle by DrawWindows;
            // without one the decoder checks below fall through to the exception, since the
            // decoder is None there.
            if (this.IsCurrentOsSupported() && this.ImageInDesignerOnly != null)
            {
                this.DrawWindows(gfx, destinationRectangle);
                return;
            }

            // An Imaging API decoder with no image also reaches the exception below. The LibPNG
            // and WIC branches decode on demand and draw nothing, without an exception, when
            // neither compressed nor decoded bytes are held.
            if (pngDecoder == PngDecoder.ImagingApi && this.imagingApiImage != null)
            {
                this.DrawWinCE(gfx, destinationRectangle);
            }
            else if (pngDecoder == PngDecoder.LibPNG)
            {
                this.DrawPng(gfx, destinationRectangle);
            }
            else if (pngDecoder == PngDecoder.WIC)
            {
                this.DrawPngWic(gfx, destinationRectangle);
            }
            else
            {
                throw new Exception("Unsupported PNG decoder type.");
            }

            // With DecodeOnDrawing and no zoom, the decoded pixels are freed after every draw and
            // only the compressed source is kept, so each Draw decodes again. This trades CPU time
            // for memory.
            if (this.DecodeOnDrawing && this.zoomFactor == 1f)
            {
                this.ReleaseUnscaledImageBufferResources();
            }
        }
		
        public virtual float ZoomFactor
        {
            get
            {
                return this.zoomFactor;
            }

            set
            {
                // Zero and negative factors are rejected before anything changes.
                if (value <= 0)
                {
                    throw new ArgumentException("Zoom factor must be greater than zero.");
                }

                if (this.zoomFactor != value)
                {
                    // Zooming needs a decoded pixel buffer, which only the LibPNG and WIC decoders
                    // keep; off Windows CE the decoder is None, so this throws there too.
                    if (pngDecoder == PngDecoder.ImagingApi || pngDecoder == PngDecoder.None)
                    {
                        throw new NotSupportedException("Zoom factor assignment is not supported.");
                    }

                    // When already zoomed, Reload restores the compressed source and drops the
                    // scaled pixels, so every zoom starts from the original: going from 2 to 1.5
                    // on a 100x60 image yields 150x90, not 300x180.
                    if (this.zoomFactor != 1f)
                    {
                        this.Reload();
                    }

                    if (value != 1f)
                    {
                        // The scaled pixels replace the decoded buffer. Since Draw frees pixels
                        // only while the zoom is 1, they stay across draws, because decoding again
                        // would give back the unscaled image.
                        this.ZoomImage(value);
                    }
                    else if (this.DecodeOnDrawing)
                    {
                        this.ReleaseUnscaledImageBufferResources();
                    }

                    // Stored last, so an exception from Reload or ZoomImage leaves the previous
                    // factor in place.
                    this.zoomFactor = value;
                }
            }
        }

        #endregion

        /// <summary>
        /// Rescales the current image to LoadedSize times scale. Off Windows CE the bitmap is
        /// redrawn into a new bitmap of that size; on Windows CE the decoded buffer is resized by
        /// PNGNative.dll into newly allocated memory that replaces it, and Size then reports the
        /// scaled size.
        /// </summary>
        private void ZoomImage(float scale)
        {
            Size originalSize = this.LoadedSize;
            // Each side is rounded separately: 100x60 at 1.5 becomes 150x90, and since Math.Round
            // sends halves to the even neighbour, a 15-pixel side at 1.5 becomes 22.
            Size loadSize = new Size((int)Math.Round(originalSize.Width * scale), (int)Math.Round(this.LoadedSize.Height * scale));

            if (this.IsCurrentOsSupported())
            {
                using (Graphics destGfx = Graphics.FromImage(this.ImageInDesignerOnly))
                {
                    // Format32bppRgb has no alpha channel, so transparency in the source does not
                    // survive in the scaled bitmap.
                    Bitmap destBitmap = new Bitmap(loadSize.Width, loadSize.Height, PixelFormat.Format32bppRgb);

                    using (Graphics tempGfx = Graphics.FromImage(destBitmap))
                    {
                        tempGfx.DrawImage(
                            this.ImageInDesignerOnly,
                            new Rectangle(0, 0, destBitmap.Width, destBitmap.Height),
                            new Rectangle(0, 0, this.Size.Width, this.Size.Height),
                            GraphicsUnit.Pixel);
                    }

                    // Assigning through the property disposes the previous bitmap and raises
                    // PropertyChanged.
                    this.ImageInDesignerOnly = destBitmap;
                }
            }
            else
            {
                // DecodeImagePng handles both LibPNG and WIC; with DecodeOnDrawing false it also
                // frees the compressed bytes afterwards.
                if (!this.DecodeImageIsLoaded())
                {
                    // unzip buffer
                    this.DecodeImagePng();
                }

                NativeResizeParameters resizeParameters = new NativeResizeParameters();
                // Source dimensions come from Size, which after a decode is the unscaled image
                // size, since ZoomFactor runs Reload first when already zoomed.
                resizeParameters.nImageWidth = this.Size.Width;
                resizeParameters.nImageHeight = this.Size.Height;
                resizeParameters.nImageChannels = this.loadedImageChanels;
                resizeParameters.nDestinationImageWidth = loadSize.Width;
                resizeParameters.nDestinationImageHeight = loadSize.Height;
                // One byte per channel per pixel: 150x90 with 4 channels needs 54,000 bytes.
                resizeParameters.nResizedBufferLength = loadSize.Width * loadSize.Height * this.loadedImageChanels;
                resizeParameters.ptrDecodedImageBuffer = this.imageUnzippedBuffer.GetHandle();
                // Unmanaged memory for the result; it is wrapped as the new imageUnzippedBuffer
                // below.
                resizeParameters.ptrResizedImageBuffer = Marshal.AllocHGlobal(resizeParameters.nResizedBufferLength);
                if (!this.DecodeImageIsLoaded())
                {
                    this.DecodeImagePng();
                }

                if (this.DecodeImageIsLoaded())
                {
                    if (pngDecoder == PngDecoder.WIC ||
                        pngDecoder == PngDecoder.LibPNG)
                    {
                        switch (this.ResizeAlgorithm)
                        {
                            case ResizeAlgorithmEnum.NearestNeighbour:
                                NativeResize_NearestNeighbour(resizeParameters);
                                break;

                            case ResizeAlgorithmEnum.Bilinear:
                                NativeResize_Bilinear(resizeParameters);
                                break;

                            case ResizeAlgorithmEnum.Bicubic:
                                NativeResize_Bicubic(resizeParameters);
                                break;
                        }
                    }
                    else if (pngDecoder == PngDecoder.ImagingApi)
                    {
                        throw new NotSupportedException("Resize is not supported by Imaging API.");
                    }
                    else if (pngDecoder == PngDecoder.None)
                    {
                        throw new NotSupportedException("Can't use resize without setting Decoder type.");
                    }

                    // The unscaled pixels are freed only after the resize has read them; the new
                    // buffer then takes over the allocated memory, and the new pngImageSize makes
                    // Draw compare rectangles against the scaled size.
                    this.ReleaseUnscaledImageBufferResources();

                    this.imageUnzippedBuffer = new NativeBuffer(resizeParameters.ptrResizedImageBuffer, resizeParameters.nResizedBufferLength);
                    this.pngImageSize = new Size(resizeParameters.nDestinationImageWidth, resizeParameters.nDestinationImageHeight);
                }
            }
        }

        #region ReloadImage

        /// <summary>
        /// Reloads the image from its origin.
        /// </summary>
        /// <remarks><para>Reload of image can be useful while changing some image importing properties
        /// or needen on downsizing.</para>
        /// </remarks>
        public virtual void Reload()
        {
            // Off Windows CE and with the Imaging API the stored source is passed back to the
            // public load method, which releases the image and clears the sources before loading
            // again. Sources are tried in the order file, array, resource, stream; when none is
            // stored nothing is loaded.
            if (this.IsCurrentOsSupported())
            {
                if (!string.IsNullOrEmpty(this.loadedFileName))
                {
                    this.LoadImageFromFile(this.loadedFileName);
                }
                else if (this.imageFromByteArray != null)
                {
                    this.LoadImageFromArray(this.imageFromByteArray);
                }
                else if (this.imageFromResxOriginAssembly != null && !string.IsNullOrEmpty(this.imageFromResxResourceNameInternal))
                {
                    this.LoadImageFromAssembly(this.imageFromResxOriginAssembly, this.imageFromResxResourceNameInternal);
                }
                else if (this.imageFromMemoryStream != null)
                {
                    this.LoadImageFromStream(this.imageFromMemoryStream);
                }
            }
            else if (pngDecoder == PngDecoder.ImagingApi)
            {
                if (!string.IsNullOrEmpty(this.loadedFileName))
                {
                    this.LoadImageFromFile(this.loadedFileName);
                }
                else if (this.imageFromByteArray != null)
                {
                    this.LoadImageFromArray(this.imageFromByteArray);
                }
                else if (this.imageFromResxOriginAssembly != null && !string.IsNullOrEmpty(this.imageFromResxResourceNameInternal))
                {
                    this.LoadImageFromAssembly(this.imageFromResxOriginAssembly, this.imageFromResxResourceNameInternal);
                }
                else if (this.imageFromMemoryStream != null)
                {
                    this.LoadImageFromStream(this.imageFromMemoryStream);
                }
            }
            else if (pngDecoder == PngDecoder.LibPNG ||
                     pngDecoder == PngDecoder.WIC)
            {
                // LibPNG and WIC only re-read the compressed bytes and keep the remembered
                // sources, trying the stream before the resource, so a resource loaded earlier is
                // reread from its kept MemoryStream.
                if (!string.IsNullOrEmpty(this.loadedFileName))
                {
                    string fileName = GetAbsolutePath(this.loadedFileName);

                    if (!this.LoadImageFromFilePng(fileName))
                    {
                        // The failing source is forgotten before throwing, so a later Reload does
                        // not try it again.
                        string temp = this.loadedFileName;
                        this.loadedFileName = string.Empty;

                        throw new Exception("Failed to load image from file " + temp + " .");
                    }
                }
                else if (this.imageFromByteArray != null)
                {
                    if (!this.LoadImageFromByteArrayPng(this.imageFromByteArray))
                    {
                        this.imageFromByteArray = null;
                        throw new Exception("Can't load image from byte array.");
                    }
                }
                else if (this.imageFromMemoryStream != null)
                {
                    // The stream goes through the full LoadImageFromStream, which frees both
                    // buffers and forgets all sources before remembering the stream again.
                    this.LoadImageFromStream(this.imageFromMemoryStream);
                }
                else if (this.imageFromResxOriginAssembly != null && !string.IsNullOrEmpty(this.imageFromResxResourceNameInternal))
                {
                    // get resource manifest name for resource name provided
                    // load image from assembly should do this anyway.

                    if (!this.LoadImageFromAssemblyPng(this.imageFromResxOriginAssembly, this.imageFromResxResourceNameInternal))
                    {
                        string resourceName = this.imageFromResxResourceNameInternal;
                        string assemblyName = this.imageFromResxOriginAssembly.FullName;
                        this.imageFromResxOriginAssembly = null;
                        this.imageFromResxResourceNameInternal = null;

                        throw new Exception("Failed to load image from resource " + resourceName +
                            " in assembly " + assemblyName + " .");
                    }
                }
            }
            else
            {
                throw new Exception("Unsupported PNG decoder type.");
            }

            // Every path that does not throw ends with the decoded pixels dropped, so the next
            // Draw or zoom decodes the freshly loaded source at its original size.
            this.ReleaseUnscaledImageBufferResources();
        }

        #endregion ReloadImage

        protected override void Dispose(bool disposing)
        {
            if (!this.isDisposed)
            {
                if (disposing)
                {
                    // Releases the Imaging API image and the shared factory, both native buffers
                    // and the bitmap; the remembered stream, which may be one a caller passed to
                    // LoadImageFromStream, is disposed below.
                    this.ReleaseCurrentImageManagedResources();
                    this.ReleaseSourceImageResources();
                    this.ReleaseUnscaledImageBufferResources();
                    this.ReleaseOriginalImageResources();

                    if (this.imageFromMemoryStream != null)
                    {
                        var memoryStreamDisposable = this.imageFromMemoryStream as IDisposable;
                        if (memoryStreamDisposable != null)
                        {
                            memoryStreamDisposable.Dispose();
                        }
                        else
                        {
                            this.imageFromMemoryStream.Close();
                        }
                        this.imageFromMemoryStream = null;
                    }
                }

                // Component's own disposal runs after the image resources are released.
                base.Dispose(disposing);
            }
        }

        private void DrawWindows(Graphics gfx, Rectangle destinationRectangle)
        {
            try
            {
                // The whole bitmap is mapped onto the destination rectangle, so it stretches to
                // any size; errors are rethrown with the original as inner exception.
                gfx.DrawImage(
                    this.ImageInDesignerOnly,
                    destinationRectangle,
                    new Rectangle(0, 0, this.ImageInDesignerOnly.Width, this.ImageInDesignerOnly.Height),
                    GraphicsUnit.Pixel);
            }
            catch (Exception exception)
            {
                throw new Exception("An exception occurred while trying to draw image from designer media.", exception);
            }
        }

        private void DrawWinCE(Graphics gfx, Rectangle destinationRectangle)
        {
            int renderResult;

            // These flags record how far drawing got and are put into the exception message,
            // showing whether the device context was obtained, the draw succeeded and the context
            // was released.
            bool getHdcSuccessful = false;
            bool getGraphicsSuccessful = false;
            bool getRecSuccessful = false;

            try
            {
                IntPtr hdc = gfx.GetHdc();
                getHdcSuccessful = true;

                // Built from the destination rectangle, which is where the Imaging API image is
                // drawn on the device context.
                NativeRect sourceRectangle =
                    new NativeRect(destinationRectangle);
                renderResult =
                    this.imagingApiImage.Draw(hdc, ref sourceRectangle, IntPtr.Zero);

                if (renderResult != 0)
                {
                    throw new Exception(
                        "Can't use imagingApiImage object for drawing, Draw function failed with returned value: " + renderResult);
                }

                getGraphicsSuccessful = true;

                gfx.ReleaseHdc(hdc);
                getRecSuccessful = true;
            }
            catch (Exception ex)
            {
                throw new Exception(@"
                                        Invalid state during DrawWinCE, this image may have been released recently...
                                                getHdcSuccessful = " + getHdcSuccessful.ToString() + @",
                                                getGraphicsSuccessful = " + getGraphicsSuccessful.ToString() + @",
                                                getRecSuccessful = " + getRecSuccessful.ToString() + @",
                                        Exception: " + ex.Message, ex);
            }
        }

        private void DrawPng(Graphics gfx, Rectangle destinationRectangle)
        {
            // Decodes on the first draw, or again after Draw, Reload or a load dropped the pixels.
            if (!this.DecodeImageIsLoaded())
            {
                this.DecodeImageLibPng();
            }

            // If image is already loaded and unzipped.
            if (this.DecodeImageIsLoaded())
            {
                // Create and initialize the drawing parameters and pass them to the native draw function
                IntPtr hdc = gfx.GetHdc();

                try
                {
                    // Any difference from Size, even one pixel, takes the scaled path; an exact
                    // match copies pixels unscaled to the rectangle's location.
                    if (destinationRectangle.Width != this.Size.Width ||
                        destinationRectangle.Height != this.Size.Height)
                    {
                        DrawImageScaledParams param;

                        param.hdc = hdc;
                        param.destRect = IntRect.FromRectangle(destinationRectangle);
                        param.ptrDecodedImageBuffer = this.imageUnzippedBuffer.GetHandle();
                        param.imageSize = IntSize.FromSize(this.Size);
                        param.nImageChannels = this.loadedImageChanels;
                        switch (this.ResizeAlgorithm)
                        {
                            case ResizeAlgorithmEnum.NearestNeighbour:
                                DrawImage(param);
                                break;

                            case ResizeAlgorithmEnum.Bilinear:
                                DrawImageBilinear(param);
                                break;

                            case ResizeAlgorithmEnum.Bicubic:
                                DrawImageBicubic(param);
                                break;
                        }
                    }
                    else
                    {
                        DrawImageParams param;

                        param.hdc = hdc;
                        param.destination = IntPoint.FromPoint(destinationRectangle.Location);
                        param.ptrDecodedImageBuffer = this.imageUnzippedBuffer.GetHandle();
                        param.imageSize = IntSize.FromSize(this.Size);
                        param.nImageChannels = this.loadedImageChanels;
                        
                        DrawImageUnscaled(param);
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("Error when trying to draw pixels.", ex);
                }
                finally
                {
                    // The device context is released even when a native call throws, so the
                    // Graphics object can be used again afterwards.
                    gfx.ReleaseHdc(hdc);
                }
            }
        }

        private void DrawPngWic(Graphics gfx, Rectangle destinationRectangle)
        {
            // Same flow as DrawPng, but decoding goes through DecodeImageWic and drawing through
            // the WIC-suffixed native functions.
            if (!this.DecodeImageIsLoaded())
            {
                this.DecodeImageWic();
            }

            // If image is already loaded and unzipped.
            if (this.DecodeImageIsLoaded())
            {
                // Create and initialize the drawing parameters and pass them to the native draw function
                IntPtr hdc = gfx.GetHdc();

                try
                {
                    if (destinationRectangle.Width != this.Size.Width ||
                        destinationRectangle.Height != this.Size.Height)
                    {
                        DrawImageScaledParams param;

                        param.hdc = hdc;
                        param.destRect = IntRect.FromRectangle(destinationRectangle);
                        param.ptrDecodedImageBuffer = this.imageUnzippedBuffer.GetHandle();
                        param.imageSize = IntSize.FromSize(this.Size);
                        param.nImageChannels = this.loadedImageChanels;

                        switch (this.ResizeAlgorithm)
                        {
                            case ResizeAlgorithmEnum.NearestNeighbour:
                                DrawImageWic(param);
                                break;

                            case ResizeAlgorithmEnum.Bilinear:
                                DrawImageBilinearWIC(param);
                                break;

                            case ResizeAlgorithmEnum.Bicubic:
                                DrawImageBicubicWIC(param);
                                break;
                        }
                    }
                    else
                    {
                        DrawImageParams param;

                        param.hdc = hdc;
                        param.destination = IntPoint.FromPoint(destinationRectangle.Location);
                        param.ptrDecodedImageBuffer = this.imageUnzippedBuffer.GetHandle();
                        param.imageSize = IntSize.FromSize(this.Size);
                        param.nImageChannels = this.loadedImageChanels;

                        DrawImageUnscaledWic(param);
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("Error when trying to draw pixels.", ex);
                }
                finally
                {
                    gfx.ReleaseHdc(hdc);
                }
            }
        }

        /// <summary>
        /// Returns TRUE if imageUnzippedBuffer is not null..
        /// </summary>
        /// <returns>True if the memory block allocated for decoded image has been allocated.</returns>
        private bool DecodeImageIsLoaded()
        {
            return this.imageUnzippedBuffer != null;
        }

        /// <summary>
        /// Returns TRUE if imageLoadedBuffer is not null, meaning image has been loaded and is ready for decoding.
        /// </summary>
        /// <returns>True if the memory block allocated for source image has been allocated.</returns>
        private bool SourceImageIsLoaded()
        {
            return this.imageLoadedBuffer != null;
        }

        /// <summary>
        /// Releases the Imaging API image and the imaging factory.
        /// </summary>
        private void ReleaseCurrentImageManagedResources()
        {
            if (this.imagingApiImage != null)
            {
                Marshal.ReleaseComObject(this.imagingApiImage);
                this.imagingApiImage = null;
            }

            // The factory is static, so releasing it here affects every instance; the field is set
            // to null, so GetImagingFactory creates a new one on the next call.
            if (imagingFactory != null)
            {
                Marshal.ReleaseComObject(imagingFactory);
                imagingFactory = null;
            }
        }

        /// <summary>
        /// Releases designer media image.
        /// </summary>
        private void ReleaseOriginalImageResources()
        {
            if (this.imageFromDesignerMedia != null)
            {
                this.imageFromDesignerMedia.Dispose();
                this.imageFromDesignerMedia = null;
            }
        }

        /// <summary>
        /// Creates the COM imaging factory from the CLSID below on first use and caches it in the
        /// static field. Any creation failure is swallowed and null is returned, which InitDecoder
        /// takes as the Imaging API being unavailable; later calls try again.
        /// </summary>
        private static IImagingFactory GetImagingFactory()
        {
            if (imagingFactory == null)
            {
                try
                {
                    imagingFactory = (IImagingFactory)Activator.CreateInstance(Type.GetTypeFromCLSID(new Guid("327abda8-072b-11d3-9d7b-0000f81ef32e")));
                }
                catch (Exception)
                {
                }
            }

            return imagingFactory;
        }

        private void ReleaseUnscaledImageBufferResources()
        {
            // Frees the decoded or zoomed pixels; does nothing when none are held.
            if (this.imageUnzippedBuffer != null)
            {
                this.imageUnzippedBuffer.Dispose();
                this.imageUnzippedBuffer = null;
            }
        }

        /// <summary>
        /// Reads the whole file into a newly allocated imageLoadedBuffer with one ReadFile call and
        /// checks the header through SetImageSize. Returns false for a missing file, a file too
        /// large for an int-sized buffer, or a handle that could not be opened; otherwise returns
        /// ReadFile's result.
        /// </summary>
        private unsafe bool LoadImageFromFilePng(string filePath)
        {
            const uint GenericReadFile = 0x80000000;
            const uint OpenExisting = 3;

            if (!File.Exists(filePath))
            {
                return false;
            }

            FileInfo fileInfo = new FileInfo(filePath);

            // The buffer size is an int, so files over int.MaxValue bytes are refused before any
            // allocation.
            if (fileInfo.Length > int.MaxValue)
            {
                return false;
            }

            // The previous compressed bytes are freed before the new buffer replaces them.
            this.ReleaseSourceImageResources();

            this.imageLoadedBuffer = new NativeBuffer((int)fileInfo.Length);
            // Share mode 0 asks for exclusive access to the file while the handle is open.
            IntPtr handle = CreateFile(filePath, GenericReadFile, 0, 0, OpenExisting, 0, 0);

            if (handle != IntPtr.Zero)
            {
                int x;
                bool resultAfterFileDataCopy = ReadFile(
                    handle,
                    this.imageLoadedBuffer.GetHandle().ToPointer(),
                    this.imageLoadedBuffer.GetSize(),
                    &x,
                    0);

                // The handle is closed before SetImageSize, so a header error thrown there does
                // not leave it open.
                CloseHandle(handle);

                this.SetImageSize();

                return resultAfterFileDataCopy;
            }

            return false;
        }

        private bool LoadImageFromByteArrayPng(Byte[] sourceByteArray)
        {
            // Null and empty arrays are refused before the current buffer is freed, so the old
            // compressed bytes survive a false return. No header check happens here; callers run
            // SetImageSize or decoding afterwards.
            if (sourceByteArray != null && sourceByteArray.Length > 0)
            {
                // Release current image resources
                this.ReleaseSourceImageResources();

                this.imageLoadedBuffer = new NativeBuffer(sourceByteArray);

                return true;
            }
            else
            {
                return false;
            }
        }

        private bool LoadImageFromAssemblyPng(Assembly sourceAssembly, string manifestResourceName)
        {
            bool result = false;
            if (sourceAssembly != null && !string.IsNullOrEmpty(manifestResourceName))
            {
                // extract bytes from manifest resource stream
                try
                {
                    // resources are expected to be MemoryStream when Imaging API is used
                    // for png decoding. Check to see what happens for large images, when resources
                    // might be FileStream.
                    Stream stream = sourceAssembly.GetManifestResourceStream(manifestResourceName);
                    // Only MemoryStream resources are accepted, because the bytes are taken with
                    // GetBuffer; any other stream type returns false.
                    if (stream is MemoryStream)
                    {
                        // The stream is kept for Reload and the resource fields are cleared;
                        // LoadImageFromAssembly sets them again after a success.
                        this.imageFromMemoryStream = (MemoryStream)stream;
                        this.imageFromResxOriginAssembly = null;
                        this.imageFromResxResourceNameInternal = null;
                    }
                    else
                    {
                        return false;
                    }

                    byte[] imageBuffer = this.imageFromMemoryStream.GetBuffer();

                    this.ReleaseSourceImageResources();

                    this.imageLoadedBuffer = new NativeBuffer(imageBuffer);

                    result = true;

                    // A bad header makes SetImageSize throw, which the catch below turns into a
                    // false return.
                    this.SetImageSize();
                }
                catch
                {
                    result = false;
                }
            }
            else
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Clears the references to the sources the current image was loaded from.
        /// </summary>
        private void ResetImageSources()
        {
            // Only the sources Reload uses are cleared; the designer-facing ImageFromFile and
            // ImageFromResx names are handled by their setters and Reset methods. Dropped streams
            // and arrays are not disposed here.
            this.loadedFileName = null;
            this.imageFromResxOriginAssembly = null;
            this.imageFromResxResourceNameInternal = string.Empty;
            this.imageFromMemoryStream = null;
            this.imageFromByteArray = null;
        }

        private void ReleaseCurrentImageResources()
        {
            // Off Windows CE only the bitmap can be held.
            if (this.IsCurrentOsSupported())
            {
                this.ReleaseOriginalImageResources();
                return;
            }

            if (pngDecoder == PngDecoder.ImagingApi)
            {
                // Only the image is released; the shared factory stays for the next load.
                if (this.imagingApiImage != null)
                {
                    Marshal.ReleaseComObject(this.imagingApiImage);
                    this.imagingApiImage = null;
                }
            }
            else if (pngDecoder == PngDecoder.LibPNG ||
                     pngDecoder == PngDecoder.WIC)
            {
                this.ReleaseUnscaledImageBufferResources();
                this.ReleaseSourceImageResources();
            }
            else
            {
                // On Windows CE with no decoder, every load fails here before anything is read.
                throw new Exception("Unsupported PNG decoder type.");
            }
        }

        private void ReleaseSourceImageResources()
        {
            if (this.imageLoadedBuffer != null)
            {
                this.imageLoadedBuffer.Dispose();
                this.imageLoadedBuffer = null;
            }
        }

        private bool IsCurrentOsSupported()
        {
            // True on every platform except Windows CE; callers use true to take the
            // System.Drawing Bitmap paths.
            return System.Environment.OSVersion.Platform != PlatformID.WinCE;
        }

        private string GetMediaFilePath(string mediaFileName)
        {
            Assembly designerAssembly;
            // The designer assembly is loaded by name; only an IOException, which includes a
            // missing assembly file, falls back to the application folder. Otherwise the named
            // static method is invoked through reflection with the file name, and any exception
            // from the lookup or the call reaches the caller.
            try
            {
                designerAssembly = Assembly.Load("DESIGNER_ASSEMBLY_NAME");
            }
            catch (IOException)
            {
                // Without the designer the media file is looked for in the program's folder.
                return GetAbsolutePath(mediaFileName);
            }
            Type designerMediaType = designerAssembly.GetType("DESIGNER_MEDIA_TYPE_NAME");
            MethodInfo getMediaFilePathMethod = designerMediaType.GetMethod("GET_MEDIA_FILE_PATH_METHOD_NAME");
            return (string)getMediaFilePathMethod.Invoke(null, new object[] { mediaFileName });
        }

        private string GetManifestResourceName(Assembly resourceAssembly, string resourceName)
        {
            // Null or empty names and a null assembly give an empty string, which callers treat as
            // not found.
            if (string.IsNullOrEmpty(resourceName) || resourceAssembly == null)
            {
                return string.Empty;
            }

            foreach (string manifestResourceName in resourceAssembly.GetManifestResourceNames())
            {
                // An exact match is returned as given.
                if (manifestResourceName.Equals(resourceName))
                {
                    return resourceName;
                }

                // Otherwise the first occurrence of the name must start the manifest name or
                // follow a dot: in App.Images.logo.png, logo.png is found at index 11 after a dot
                // and matches, while go.png is found at index 13 after an o and does not. The
                // first manifest name that matches wins.
                int index = manifestResourceName.IndexOf(resourceName, StringComparison.Ordinal);
                if (index == 0 || (index > -1 && manifestResourceName[index - 1] == '.'))
                {
                    return manifestResourceName;
                }
            }

            return string.Empty;
        }

        /// <summary>
        /// Decodes imageLoadedBuffer into a new imageUnzippedBuffer with whichever of LibPNG or WIC
        /// is active and updates Size and the channel count; ZoomImage uses it, while DrawPng and
        /// DrawPngWic use the single-decoder versions below. With no compressed bytes nothing is
        /// decoded and nothing is thrown.
        /// </summary>
        private void DecodeImagePng()
        {
            if (this.imageLoadedBuffer != null)
            {
                // Earlier pixels, scaled or not, are freed before the new buffer is allocated.
                this.ReleaseUnscaledImageBufferResources();

                uint decodedImageWidth = 0, decodedImageHeight = 0, decodedImageBufferLength = 0, decodedImageChanels = 0;

                if (pngDecoder == PngDecoder.LibPNG)
                {
                    uint imageWidth, imageHeight, imageChanels;

                    // At first get image parameters
                    int getImageInfoResult = -1;
                    int decodeImageResult = -1;
                    getImageInfoResult = GetImageInfo(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(),
                        out imageWidth, out imageHeight, out imageChanels);
                    
                    if (getImageInfoResult == 0)
                    {
                        // The buffer size comes from the header: a 100x60 image with 4 channels
                        // needs 24,000 bytes.
                        int imageUnzippedBufferSize = (int)(imageWidth * imageHeight * imageChanels);
                        int imageUnzippedStride = (int)(imageWidth * imageChanels);

                        this.imageUnzippedBuffer = new NativeBuffer(imageUnzippedBufferSize);

                        decodeImageResult = DecodeImage(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(),
                            this.imageUnzippedBuffer.GetHandle(), out decodedImageWidth, out decodedImageHeight,
                            out decodedImageBufferLength, out decodedImageChanels);

                        if (decodeImageResult == 0) // If decoding is ok, save decoded image properties, this will later be used when drawing.
                        {
                            this.pngImageSize = new Size((int)imageWidth, (int)imageHeight);
                            this.loadedImageStride = imageUnzippedStride;
                        }
                    }

                    if (getImageInfoResult != 0 || decodeImageResult != 0)
                    {
                        // throw exception depending on <decodeImageResult>
                        int errorParam = (getImageInfoResult != 0 ? getImageInfoResult : decodeImageResult); // use the value of the first function that failed

                        throw new Exception("Failed to decode PNG image. " + "Error: " + errorParam.ToString() + " .");
                    }

                    // Else set the imageSize, imageStride and loadedImageChanels
                    this.pngImageSize = new Size((int)decodedImageWidth, (int)decodedImageHeight);
                    this.loadedImageStride = (int)decodedImageBufferLength;
                    this.loadedImageChanels = (int)decodedImageChanels;
                }
                else if (pngDecoder == PngDecoder.WIC)
                {
                    // ImageCodecs writes the channel count and size straight into the fields. When
                    // it cannot read the header nothing is decoded and nothing is thrown, so
                    // callers find no decoded buffer.
                    if (ImageCodecs.GetImageInfoFromMemory(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(), out loadedImageChanels, out pngImageSize))
                    {
                        // Allocate memory for the unzipped image
                        this.imageUnzippedBuffer = new NativeBuffer(this.Size.Width * this.Size.Height * loadedImageChanels);
                        this.loadedImageStride = this.pngImageSize.Width * this.loadedImageChanels;

                        // Decode the PNG image
                        if (!ImageCodecs.CopyPixelsFromMemory(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(), this.imageUnzippedBuffer.GetHandle(), this.imageUnzippedBuffer.GetSize()))
                        {
                            this.ReleaseUnscaledImageBufferResources();
                            throw new Exception("Failed to decode the loaded PNG image.");
                        }
                    }
                }
            }

            // At last, if the source buffer is not needed for decoding on drawing, release it.
            if (!this.DecodeOnDrawing)
            {
                this.ReleaseSourceImageResources();
            }
        }

        /// <summary>
        /// LibPNG decoding used by DrawPng: the header fixes the buffer size, DecodeImage fills the
        /// buffer, and a non-zero code from either call throws with that code.
        /// </summary>
        private void DecodeImageLibPng()
        {
            if (this.imageLoadedBuffer != null)
            {
                this.ReleaseUnscaledImageBufferResources();

                uint decodedImageWidth = 0, decodedImageHeight = 0, decodedImageBufferLength = 0, decodedImageChanels = 0;
                uint imageWidth, imageHeight, imageChanels;

                // At first get image parameters
                int decodeImageResult = -1;
                int getImageInfoResult = GetImageInfo(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(),
                    out imageWidth, out imageHeight, out imageChanels);

                if (getImageInfoResult == 0)
                {
                    this.imageUnzippedBuffer = new NativeBuffer((int)(imageWidth * imageHeight * imageChanels));

                    decodeImageResult = DecodeImage(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(),
                        this.imageUnzippedBuffer.GetHandle(), out decodedImageWidth, out decodedImageHeight,
                        out decodedImageBufferLength, out decodedImageChanels);

                    if (decodeImageResult == 0)
                    {
                        this.pngImageSize = new Size((int)imageWidth, (int)imageHeight);
                        this.loadedImageStride = (int)(imageWidth * imageChanels);
                    }
                }

                if (getImageInfoResult != 0 || decodeImageResult != 0)
                {
                    // use the value of the first function that failed
                    int errorParam = (getImageInfoResult != 0 ? getImageInfoResult : decodeImageResult);

                    throw new Exception("Failed to decode PNG image. " + "Error: " + errorParam.ToString() + " .");
                }

                this.pngImageSize = new Size((int)decodedImageWidth, (int)decodedImageHeight);
                this.loadedImageStride = (int)decodedImageBufferLength;
                this.loadedImageChanels = (int)decodedImageChanels;
            }

            // With DecodeOnDrawing false the compressed bytes are freed after the first decode, so
            // a later decode needs Reload or a new load to bring them back.
            if (!this.DecodeOnDrawing)
            {
                this.ReleaseSourceImageResources();
            }
        }

        /// <summary>
        /// WIC decoding used by DrawPngWic; a failed pixel copy frees the new buffer before
        /// throwing, while an unreadable header leaves nothing decoded and throws nothing.
        /// </summary>
        private void DecodeImageWic()
        {
            if (this.imageLoadedBuffer != null)
            {
                this.ReleaseUnscaledImageBufferResources();

                // On Windows CE Size reads pngImageSize, which this call has just set, so the
                // buffer allocated below matches the header.
                if (ImageCodecs.GetImageInfoFromMemory(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(), out loadedImageChanels, out pngImageSize))
                {
                    // Allocate memory for the unzipped image
                    this.imageUnzippedBuffer = new NativeBuffer(this.Size.Width * this.Size.Height * loadedImageChanels);
                    this.loadedImageStride = this.pngImageSize.Width * this.loadedImageChanels;

                    // Decode the PNG image
                    if (!ImageCodecs.CopyPixelsFromMemory(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(), this.imageUnzippedBuffer.GetHandle(), this.imageUnzippedBuffer.GetSize()))
                    {
                        this.ReleaseUnscaledImageBufferResources();
                        throw new Exception("Failed to decode the loaded PNG image.");
                    }
                }
            }

            if (!this.DecodeOnDrawing)
            {
                this.ReleaseSourceImageResources();
            }
        }

        /// <summary>
        /// Records LoadedSize and Size for the loaded image; off Windows CE it does nothing, since
        /// the Bitmap loads record loadedImageSize themselves.
        /// </summary>
        private void SetImageSize()
        {
            // if current os is supported, already a valid image is loaded.
            // no more action is to be taken care of.
            if (this.IsCurrentOsSupported())
            {
                return;
            }

            // With the Imaging API the size comes from the COM image. Otherwise the header in
            // imageLoadedBuffer is read, and with no buffer, including an Imaging API decoder
            // whose image is null, PngImageLoadException is thrown.
            if (pngDecoder == PngDecoder.ImagingApi && this.imagingApiImage != null)
            {
                ImageInfo imageInformation;
                uint hresult = (uint)this.imagingApiImage.GetImageInfo(out imageInformation);
                if (hresult != 0)
                {
                    throw new PngImageLoadException("Image info estraction failed. " + hresult.ToString());
                }

                // store image size, it is used by property bag.
                this.loadedImageSize = this.pngImageSize = new Size((int)imageInformation.Width, (int)imageInformation.Height);
            }
            else
            {
                if (this.imageLoadedBuffer != null)
                {
                    uint imageWidth, imageHeight, imageChanels;
                    Size inputImageSize;

                    if (pngDecoder == PngDecoder.LibPNG)
                    {
                        // Each failure code from GetImageInfo becomes its own
                        // PngImageLoadException message; codes 3 and 4 share one, and unlisted
                        // codes report the number.
                        int fnGetImageInfo = GetImageInfo(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(),
                                                               out imageWidth, out imageHeight, out imageChanels);

                        switch (fnGetImageInfo)
                        {
                            case 0:
                                {
                                    this.pngImageSize = new Size((int)imageWidth, (int)imageHeight);

                                    // Initialize the loadedImageSize variable to make sure it's not null.
                                    this.loadedImageSize = this.pngImageSize;

                                    this.loadedImageChanels = (int)imageChanels;

                                    break;
                                }

                            case 1: throw new PngImageLoadException("Empty input buffer.");
                            case 2: throw new PngImageLoadException("File empty or png_image structure has not been initialized properly before trying to read, PNG_FORMAT_FLAG_COLORMAP cannot be set for reading.");
                            case 3:
                            case 4: throw new PngImageLoadException("Broken or incomplete png image.");
                            case 10: throw new PngImageLoadException("Error Reading...");

                            default: throw new PngImageLoadException("Can't obtain image info: libpng error type " + fnGetImageInfo.ToString());
                        }
                    }
                    else if (pngDecoder == PngDecoder.WIC)
                    {
                        // The channel count goes straight into loadedImageChanels, while the size
                        // goes through a local before both size fields take it.
                        if (ImageCodecs.GetImageInfoFromMemory(this.imageLoadedBuffer.GetHandle(), this.imageLoadedBuffer.GetSize(), out loadedImageChanels, out inputImageSize))
                        {
                            this.pngImageSize = inputImageSize;

                            // Initialize the loadedImageSize variable to make sure it's not null.
                            this.loadedImageSize = inputImageSize;
                        }
                        else
                        {
                            throw new PngImageLoadException("Image can not be decoded by the WIC API.");
                        }
                    }
                }
                else
                {
                    throw new PngImageLoadException("Invalid state, can't set the image size because there is not valid loaded image in memory.");
                }
            }
        }

        /// <summary>
        /// Path.Combine returns relativePath unchanged when it is rooted, so absolute paths pass
        /// through.
        /// </summary>
        private static string GetAbsolutePath(string relativePath)
        {
            return Path.Combine(
                    EnvironmentInformation.GetAppPath(),
                    relativePath);
        }

        /// <summary>
        /// Lets callers see which backend InitDecoder chose; it has no setter.
        /// </summary>
        public static PngDecoder PngDecoderType
        {
            get { return PngImage.pngDecoder; }
        }

        /// <summary>
        /// Initializes the PngImage class.
        /// Selects PngDecoder for later use.
        /// </summary>
        private static void InitDecoder()
        {
            // Starts at None so that every early return or failed probe leaves it there.
            pngDecoder = PngDecoder.None;

            // Off Windows CE images are System.Drawing bitmaps, so no native decoder is looked for
            // (creating the COM imaging factory there aborts the process under Mono).
            if (System.Environment.OSVersion.Platform != PlatformID.WinCE)
            {
                return;
            }

            // On Windows CE the order is LibPNG when WinCESettings enables it and its library
            // files exist, then the Imaging API when its COM factory can be created, then WIC when
            // ImageCodecs supplies an imaging factory; otherwise None remains.
            if (WinCESettings.UsePngLibrary && PngImage.shouldUseLibPng())
            {
                pngDecoder = PngDecoder.LibPNG;
            }
            else
            {
                // Creating the factory here also caches it in the static field for the first
                // Imaging API load.
                IImagingFactory impFactory = GetImagingFactory();

                if (impFactory != null)
                {
                    pngDecoder = PngDecoder.ImagingApi;
                }
                else
                {
                    if (ImageCodecs.CodecRegistry.GetImagingFactory() != null)
                    {
                        pngDecoder = PngDecoder.WIC;
                    }
                }
            }
        }

        /// <summary>
        /// All three library files must exist in the application folder; one missing file sends
        /// InitDecoder on to the Imaging API.
        /// </summary>
        private static bool shouldUseLibPng()
        {
            return File.Exists(PngImage.GetAbsolutePath("PNG_COMMON_LIBRARY_FILE")) &&
                File.Exists(PngImage.GetAbsolutePath("PNG_MANAGED_LIBRARY_FILE")) &&
                File.Exists(PngImage.GetAbsolutePath("PNG_NATIVE_LIBRARY_FILE"));
        }

        #region IPropertyChanged

        /// <summary>
        /// Handlers run synchronously on the thread that changed the property; being virtual, a
        /// derived class can act around each notification.
        /// </summary>
        protected virtual void OnPropertyChanged(PropertyChangedEventArgs args)
        {
            if (this.mPropertyChanged != null)
            {
                this.mPropertyChanged(this, args);
            }
        }

        #endregion IPropertyChanged
    }
}
