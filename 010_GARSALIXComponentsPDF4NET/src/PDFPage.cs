using System;
using System.Collections.Generic;
using System.Text;
using GARSALIX.Components.PDF4NET.Cos;
using GARSALIX.Components.PDF4NET.Graphics;
using GARSALIX.Components.PDF4NET.Annotations;
using GARSALIX.Components.PDF4NET.Graphics.Shading;
using GARSALIX.Components.PDF4NET.Actions;
using System.Reflection;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// This class encapsulates a PDF page that can be loaded from a <see cref="PDFCatalog.Pages">PDF document</see> or created by a call to  <see cref="PDFCatalog.InsertPage(int)"/>, <see cref="PDFCatalog.InsertPage(int,PDFRectangle)"/> or <see cref="PDFCatalog.InsertPage(int,PDFPageSize,double,double,PDFPageOrientation)"/>
	/// <para/>
	/// NOTE: There are two ways to draw on a new PDF page. One way is by using the <see cref="Canvas"/> and to add graphics using the canvas draw methods. The other way is to add PDF content using the PDF commands provided by the OperandFactory class. 
	/// <para/>
	/// The drawing on the <see cref="Canvas"/> is automatically added to the resulting PDF as it's being created by normal method calls, i.e. you don't need to do anything with a PDFCanvas object once the <see cref="PDFCatalog.InsertPage(int)"/>, <see cref="PDFCatalog.InsertPage(int,PDFRectangle)"/> or the <see cref="PDFCatalog.InsertPage(int,PDFPageSize,double,double,PDFPageOrientation)"/> method returns. While drawing using the OperandFactory class we work with actual PDF content. This means that we get the raw PDF command contents as a stream, append each new PDF command to this stream; in the end this stream is placed on the <see cref="RawStream">RawStream</see> of this page by calling its <see cref="PDFGraphicObject.AppendPDFContents">AppendPDFContents</see> method.
	/// <para/>
	/// The <see cref="Canvas"/> is much simpler and easier to use way of drawing on a PDF page but has the disadvantage that using it we do not have control on the PDF content. 
	/// <para/>
	/// When it comes to drawing small bits of content it may be better to use the canvas and in this case load an existing page which is editable and edit using the canvas. 
	/// It is best to use PDF content when starting drawing a whole new page and you wish to have full control on the generate PDF content.
	/// </summary>
	/// <remarks>There are two different ways of working with PDF Pages. The first way is when loading a PDF file and using its pages in memory, we are loading the actual page dictionay in the PDF file and changes done on this page will reflect the next time the document is saved. The second way is when creating a PDF file from scratch we are creating a dictionary describing this page, this dictionary will be included in the page tree of the PDF and will be written to the PDF file when the document is saved.
	/// <para>NOTE: There are two ways to draw on a new PDF page. One way is by using the <see cref="PDFBasicCanvas"/> and to add graphics using the canvas draw methods. The other way is to add PDF content using the PDF commands provided by the OperandFactory class.</para>
	/// <para>The drawing on the <see cref="PDFBasicCanvas"/> is automatically added to the resulting PDF as it's being created by normal method calls, i.e. you don't need to do anything with a PDFPageCanvas object once the <see cref="PDFDocument.InsertPage()">InsertPage</see> method returns. While drawing using the OperandFactory class we work with actual PDF content. This means that we get the raw PDF command contents as a stream, append each new PDF command to this stream; in the end this stream is placed on the <see cref="RawStream">RawStream</see> of this page by calling its <see cref="PDFGraphicObject.AppendPDFContents">AppendPDFContents</see> method.</para>
	/// <para>The <see cref="PDFBasicCanvas"/> is much simpler and easier to use way of drawing on a PDF page but has the disadvantage that using it we do not have control on the PDF content. </para>
	/// <para>When it comes to drawing small bits of content it may be better to use the canvas and in this case load an existing page which is editable and edit using the canvas. It is best to use PDF content when starting drawing a whole new page and you wish to have full control on the generate PDF content. </para>
	/// </remarks>
	public class PDFPage : PDFGraphicsContainer
	{
		/// <summary>
		/// Flag kept for the save code; this class only stores it.
		/// </summary>
		private bool m_isPartialSaved = false;
		private int m_layerCount = 0;
		private PDFDocument m_parentDocument = null;
		private PDFAnnotationCollection m_annotations = null;
		private PDFCanvas m_canvas = null;
		private PDFRectangle m_mediaBox;
		private PDFRectangle m_cropBox;
		private PDFRectangle m_artBox;
		private PDFRectangle m_trimBox;
		private PDFRectangle m_bleedBox;
		protected PDFPageSize pageSize;
		protected PDFAction openAction;
		protected PDFAction closeAction;

		/// <summary>
		/// Wraps a page dictionary read from a file. /Contents ends up as an array in every case,
		/// so content streams can be inserted before and after the existing ones.
		/// </summary>
		internal PDFPage(PDFCosObject rawPage, bool createPageCanvas)
				: base(rawPage)
		{
			// The boxes must be loaded before the canvas is created, because the canvas bounds
			// come from the crop box or the media box.
			InitializePageBoxes(this.RawGraphicsContainer);
			PDFArray contents = null;
			if (this.RawGraphicsContainer.Dictionary.GetObject("/Contents") == null)
			{
				contents = new PDFArray();
				this.RawGraphicsContainer.Dictionary.SetArray("/Contents", contents);
			}
			else
				contents = this.RawGraphicsContainer.Dictionary.GetArray("/Contents",null);
			// A null here means /Contents is present but is not an array, for example a single
			// stream reference; it is wrapped in a new array so the original content still comes
			// first.
			if (contents == null)
			{
				contents = new PDFArray();
				PDFCosObject temp = RawGraphicsContainer.Dictionary.GetCosObject("/Contents", null);
				if (temp != null)
				{
					contents.Add(temp);
				}
				else
				{
					PDFStream stream = this.RawGraphicsContainer.Dictionary["/Contents"] as PDFStream;
					if (stream != null)
					{
						contents.Add(stream);
					}
				}
				RawGraphicsContainer.Dictionary.SetArray("/Contents", contents);
			}
			// With a canvas, the existing content is wrapped in q ... Q so that its graphics state
			// cannot leak into what the canvas draws after it. The order is therefore q, original
			// streams, Q, canvas stream.
			if (createPageCanvas)
			{
				m_canvas = new PDFCanvas(this);
				// Add canvas initial reset operators
				PDFCosObject canvasInitialReset = new PDFCosObject();
                canvasInitialReset.Dictionary.SetName("/PDF4NET:Type", "/PageEnvelope");
				canvasInitialReset.Stream = Encoding.ASCII.GetBytes(" q \n");
				contents.Insert(0, canvasInitialReset);
				PDFCosObject canvasFinalReset = new PDFCosObject();
				canvasFinalReset.Stream = Encoding.ASCII.GetBytes(" Q \n");
				contents.Add(canvasFinalReset);
				// add the canvas stream
				contents.Add(m_canvas.RawStream);
				m_canvas.BoundingRectangle = m_cropBox != null ? m_cropBox.ToArray() : m_mediaBox.ToArray();
			}
			m_annotations = new PDFAnnotationCollection(this);
			// The dictionary is marked as not yet initialized once the page setup has finished
			// editing it.
			rawPage.Dictionary.SetModified(false);
		}

		/// <summary>
		/// Creates a new PDF page without any content.
		/// </summary>
		/// <remarks>Use this constructor to create new PDF pages and draw on using the Canvas. </remarks>
		public PDFPage()
				: base(new PDFCosObject())
		{
			// create page canvas
			m_canvas = new PDFCanvas(this);
			base.RawGraphicsContainer.Dictionary.SetName("/Type", "/Page");
			PDFArray contents = new PDFArray();
			RawGraphicsContainer.Dictionary.SetArray("/Contents", contents);
			contents.Add(m_canvas.RawStream);
			// The default is 612 x 792 points, which is 8.5 x 11 inches at 72 points per inch.
			MediaBox = new PDFRectangle(0, 0, 612, 792);
			m_canvas.BoundingRectangle = m_cropBox != null ? m_cropBox.ToArray() : m_mediaBox.ToArray(); 
			m_annotations = new PDFAnnotationCollection(this);
		}

		internal PDFObject RawPage
		{
			get
			{
				return base.RawGraphicsContainer;
			}
		}

		/// <summary>
		/// Only stored here; the save code reads and sets it.
		/// </summary>
		/// <summary>
		/// Gets or sets whether the evaluation notice is already on the page, so that a second
		/// save does not add it again.
		/// </summary>
		internal bool IsWatermarked { get; set; }

		internal bool IsPartialSaved
		{
			get { return m_isPartialSaved; }
			set { m_isPartialSaved = value; }
		}

		/// <summary>
		/// Gets whether the page is rotated in 90 degrees or 270 degrees.
		/// </summary>
		internal bool IsRotated
		{
			// Pages at 90 or 270 degrees have width and height swapped when seen by the viewer.
			get
			{
				PDFRotationMode mode = this.Rotation;
				return mode == PDFRotationMode.Rotate90Degrees || mode == PDFRotationMode.Rotate270Degrees;
			}
		}

		/// <summary>
		/// With a canvas, the layer count comes from the canvas; otherwise the stored value is
		/// returned.
		/// </summary>
		internal virtual int LayerCount
		{
			get
			{
				if (this.Canvas != null)
					return Canvas.Layers.Count;
				return m_layerCount;
			}
		}

		internal PDFDocument Document
		{
			get { return m_parentDocument; }
			set { m_parentDocument = value; }
		}

		/// <summary>
		/// Returns the document dictionary of this page.
		/// </summary>
		public PDFDictionary Dictionary
		{
			get { return base.RawGraphicsContainer.Dictionary; }
		}

		/// <summary>
		/// The annotations (<see cref="PDFAnnotation"/> objects) collection of this page.
		/// </summary>
		public PDFAnnotationCollection Annotations
		{
			get { return m_annotations; }
		}

		/// <summary>
		/// The <see cref="PDFCanvas"/> object on which this page can be drawn upon.
		/// </summary>
		public PDFCanvas Canvas
		{
			get
			{
				return m_canvas;
			}
		}

		/// <summary>
		/// Gets or sets the media box object of this page.
		/// </summary>
		/// <value>A <see cref="PDFRectangle"/> object which defines the boundaries of the physical medium on which the page is intended to be displayed or printed.</value>
		/// <exception cref="ArgumentNullException">In the 'set' method, the media box object can not be null</exception>
		public PDFRectangle MediaBox
		{
			get
			{
				return m_mediaBox;
			}
			set
			{
				// A page needs a media box, so null is rejected; the optional boxes below accept
				// null to mean that the key is removed.
				if (value == null)
					throw new ArgumentNullException("MediaBox", "MediaBox cannot be null.");
				// Assigning the same instance skips rewriting the dictionary, but the canvas
				// bounds below are still refreshed.
				if (m_mediaBox != value)
				{
					m_mediaBox = value;
					RawGraphicsContainer.Dictionary.SetArray("/MediaBox", m_mediaBox.RawRectangle);
				}
				// The canvas follows the media box only while there is no crop box, because the
				// crop box takes precedence.
				if (m_cropBox == null && m_canvas != null)
					m_canvas.BoundingRectangle = m_mediaBox.ToArray();
			}
		}

		/// <summary>
		/// Gets or sets the crop box object of this page.
		/// </summary>
		/// <value>A <see cref="PDFRectangle"/> object which defines the visible region of default user space.</value>
		public PDFRectangle CropBox
		{
			get
			{
				return m_cropBox;
			}
			set
			{
				// Null removes /CropBox, so the canvas falls back to the media box.
				if (value == null)
				{
					RawGraphicsContainer.Dictionary.Remove("/CropBox");
					m_cropBox = value;
				}
				else if (m_cropBox != value)
				{
					m_cropBox = value;
					RawGraphicsContainer.Dictionary.SetArray("/CropBox", m_cropBox.RawRectangle);
				}
				if (m_canvas != null)
					m_canvas.BoundingRectangle = m_cropBox != null ? m_cropBox.ToArray() : m_mediaBox.ToArray();
			}
		}

		/// <summary>
		/// Gets or sets the art box object of this page.
		/// </summary>
		/// <value>A <see cref="PDFRectangle"/> object which defines the extent of the page's meaningful content (including potential white space, specifies clipping path) as intended by the page's creator.</value>
		public PDFRectangle ArtBox
		{
			get
			{
				return m_artBox;
			}
			set
			{
				if (value == null)
				{
					RawGraphicsContainer.Dictionary.Remove("/ArtBox");
					m_artBox = value;
				}
				else if (m_artBox != value)
				{
					m_artBox = value;
					RawGraphicsContainer.Dictionary.SetArray("/ArtBox", m_artBox.RawRectangle);
				}
			}
		}

		/// <summary>
		/// Gets or sets the trim box object of this page.
		/// </summary>
		/// <value>A <see cref="PDFRectangle"/> object which defines the intended dimensions of the finished page after trimming (effects clipping).</value>
		public PDFRectangle TrimBox
		{
			get
			{
				return m_trimBox;
			}
			set
			{
				if (value == null)
				{
					RawGraphicsContainer.Dictionary.Remove("/TrimBox");
					m_trimBox = value;
				}
				else if (m_trimBox != value)
				{
					m_trimBox = value;
					RawGraphicsContainer.Dictionary.SetArray("/TrimBox", m_trimBox.RawRectangle);
				}
			}
		}

		/// <summary>
		/// Gets or sets the bleed box object of this page.
		/// </summary>
		/// <value>A <see cref="PDFRectangle"/> object which defines the extent of the page's meaningful content (including potential white space, specifies clipping path) as intended by the page's creator.</value>
		public PDFRectangle BleedBox
		{
			get
			{
				return m_bleedBox;
			}
			set
			{
				if (value == null)
				{
					RawGraphicsContainer.Dictionary.Remove("/BleedBox");
					m_bleedBox = value;
				}
				else if (m_bleedBox != value)
				{
					m_bleedBox = value;
					RawGraphicsContainer.Dictionary.SetArray("/BleedBox", m_bleedBox.RawRectangle);
				}
			}
		}

		/// <summary>
		/// Gets or sets the width of this page in points.
		/// </summary>
		/// <value>A double defining the width of the page while taking into consideration its <see cref="Rotation"/>.</value>
		/// <remarks>The width returned from the 'get' method is calculated by subtracting the <see cref="PDFRectangle.LLX">LLX</see> property of the <see cref="MediaBox"/> from the <see cref="PDFRectangle.URX">URX</see> property.</remarks>
		public double Width
		{
			// The size is reported as displayed: at 90 or 270 degrees the width is the media box
			// height. For example, a 612 x 792 box rotated 90 degrees gives Width 792.
			get
			{
				if (!this.IsRotated)
					return m_mediaBox.Width;
				return m_mediaBox.Height;
			}
			// Values are set in displayed orientation: when rotated, this changes the box height.
			// The setter is called again so the dictionary and canvas bounds are updated.
			set
			{
				bool isRotated = this.IsRotated;
				if (isRotated)
					m_mediaBox.Height = value;
				else
					m_mediaBox.Width = value;
				// When there is a crop box, it is resized as well and then drives the canvas
				// bounds; the media box is not written back through its setter in that branch.
				if (m_cropBox != null)
				{
					if (isRotated)
						m_cropBox.Height = value;
					else
						m_cropBox.Width = value;
					this.CropBox = m_cropBox;
				}
				else
					this.MediaBox = m_mediaBox;
			}
		}

		/// <summary>
		/// Gets or sets the height of this page in points.
		/// </summary>
		/// <value>A double defining the height of the page while taking into consideration its <see cref="Rotation"/>.</value>
		/// <remarks>The height returned from the 'get' method is calculated by subtracting the <see cref="PDFRectangle.LLY">LLY</see> property of the <see cref="MediaBox"/> from the <see cref="PDFRectangle.URY">URY</see> property.</remarks>
		public double Height
		{
			get
			{
				if (!this.IsRotated)
					return m_mediaBox.Height;
				return m_mediaBox.Width;
			}
			set
			{
				bool isRotated = this.IsRotated;
				if (isRotated)
					m_mediaBox.Width = value;
				else
					m_mediaBox.Height = value;
				if (m_cropBox != null)
				{
					if (isRotated)
						m_cropBox.Width = value;
					else
						m_cropBox.Height = value;
					this.CropBox = m_cropBox;
				}
				else
					this.MediaBox = m_mediaBox;
			}
		}

		/// <summary>
		/// Gets or sets the size of the page.
		/// </summary>
		/// <value>The <see cref="PDFPageSize">page size</see> of the page.</value>
		/// <remarks>The page dimensions are changed to reflect the chosen <see cref="PDFPageSize">page size</see>.</remarks>
		public PDFPageSize Size
		{
			get
			{
				return this.pageSize;
			}
			// Sizes are in points, width x height in portrait. Width is set before Height, and
			// both go through the rotation-aware setters, so on a rotated page the box ends up
			// swapped. For example, A4 is 595 x 842. Ledger is the only size that is wider than
			// tall, at 1224 x 792. Sizes with no branch here change only the stored value.
			set
			{
				this.pageSize = value;
				if (this.pageSize == PDFPageSize.A0)
				{
					this.Width = 2380.0;
					this.Height = 3368.0;
				}
				if (this.pageSize == PDFPageSize.A1)
				{
					this.Width = 1684.0;
					this.Height = 2380.0;
				}
				if (this.pageSize == PDFPageSize.A2)
				{
					this.Width = 1190.0;
					this.Height = 1684.0;
				}
				if (this.pageSize == PDFPageSize.A3)
				{
					this.Width = 842.0;
					this.Height = 1190.0;
				}
				if (this.pageSize == PDFPageSize.A4)
				{
					this.Width = 595.0;
					this.Height = 842.0;
				}
				if (this.pageSize == PDFPageSize.A5)
				{
					this.Width = 420.0;
					this.Height = 595.0;
				}
				if (this.pageSize == PDFPageSize.B4)
				{
					this.Width = 729.0;
					this.Height = 1032.0;
				}
				if (this.pageSize == PDFPageSize.B5)
				{
					this.Width = 516.0;
					this.Height = 729.0;
				}
				if (this.pageSize == PDFPageSize.Letter)
				{
					this.Width = 612.0;
					this.Height = 792.0;
				}
				if (this.pageSize == PDFPageSize.Legal)
				{
					this.Width = 612.0;
					this.Height = 1008.0;
				}
				if (this.pageSize == PDFPageSize.Tabloid)
				{
					this.Width = 792.0;
					this.Height = 1224.0;
				}
				if (this.pageSize == PDFPageSize.Ledger)
				{
					this.Width = 1224.0;
					this.Height = 792.0;
				}
				if (this.pageSize == PDFPageSize.Statement)
				{
					this.Width = 396.0;
					this.Height = 612.0;
				}
				if (this.pageSize == PDFPageSize.Executive)
				{
					this.Width = 540.0;
					this.Height = 720.0;
				}
				if (this.pageSize == PDFPageSize.Folio)
				{
					this.Width = 612.0;
					this.Height = 936.0;
				}
				if (this.pageSize == PDFPageSize.Quarto)
				{
					this.Width = 610.0;
					this.Height = 780.0;
				}
				if (this.pageSize == PDFPageSize.Size10x14)
				{
					this.Width = 720.0;
					this.Height = 1008.0;
				}
			}
		}

		/// <summary>
		/// Gets or sets the <see cref="PDFRotationMode"/> of this page.
		/// </summary>
		/// <value>The <see cref="PDFRotationMode">rotation mode</see> of the page.</value>
		/// <remarks>The page is rotated when calling the 'set' method according to the <see cref="PDFRotationMode">rotation mode</see> passed in.</remarks>
		public PDFRotationMode Rotation
		{
			// A negative /Rotate is normalised into 0..359, so -90 reads as 270. Values that are
			// not multiples of 90 are cast as they stand.
			get
			{
				int rotationValue = Dictionary.GetInteger("/Rotate", 0);
				if (rotationValue < 0)
					rotationValue += 360;
				return (PDFRotationMode)rotationValue;
			}
			set
			{
				if (this.Rotation != value)
				{
					// The canvas bounds are reassigned after the rotation changes, so the canvas
					// picks up the new orientation.
					Dictionary.SetInteger("/Rotate", (int)value);
					if (m_canvas != null)
						m_canvas.BoundingRectangle = m_cropBox != null ? m_cropBox.ToArray() : m_mediaBox.ToArray();
				}
			}
		}

		/// <summary>
		/// Gets or sets the orientation of the page.
		/// </summary>
		/// <value>A <see cref="PDFPageOrientation"/> enum value.</value>
		/// <remarks>The page is rotated when calling the 'set' method according the <see cref="PDFPageOrientation">page orientation</see> mode passed in.</remarks>
		public PDFPageOrientation Orientation
		{
			get
			{
				if (!this.IsRotated)
					return PDFPageOrientation.Portrait;
				return PDFPageOrientation.Landscape;
			}
			set
			{
				// Landscape is shown as a 90 degree rotation; the media box itself is not changed.
				if (value == PDFPageOrientation.Portrait)
					this.Rotation = PDFRotationMode.Rotate0Degrees;
				else
					this.Rotation = PDFRotationMode.Rotate90Degrees;
			}
		}

		/// <summary>
		/// Gets or sets a <see cref="PDFAction">PDF action</see> to be performed when the page is opened.
		/// </summary>
		/// <value>The <see cref="PDFAction">PDF action</see> to be performed when the page is opened.</value>
		public PDFAction OpenAction
		{
			get { return this.openAction; }
			set
			{
				this.openAction = value;
				this.SetAction("/O", this.openAction);
			}
		}

		/// <summary>
		/// Gets or sets a <see cref="PDFAction">PDF action</see> to be performed when the page is closed.
		/// </summary>
		/// <value>The <see cref="PDFAction">PDF action</see> to be performed when the page is closed.</value>
		public PDFAction CloseAction
		{
			get { return this.closeAction; }
			set
			{
				this.closeAction = value;
				this.SetAction("/PC", this.closeAction);
			}
		}

		/// <summary>
		/// Reads the boxes that are present in the dictionary. Only a missing /MediaBox is written
		/// back, through the setter, using the 612 x 792 default.
		/// </summary>
		private void InitializePageBoxes(PDFCosObject page)
		{
			PDFArray theBox = page.Dictionary.GetArray("/MediaBox", null);
			if (theBox != null)
				m_mediaBox = new PDFRectangle(page.Dictionary.GetArray("/MediaBox", null));
			else
				MediaBox = new PDFRectangle(0, 0, 612, 792);
			PDFArray cropBox = page.Dictionary.GetArray("/CropBox", null);
			if (cropBox != null)
				m_cropBox = new PDFRectangle(cropBox);
			PDFArray artBox = page.Dictionary.GetArray("/ArtBox", null);
			if (artBox != null)
				m_artBox = new PDFRectangle(artBox);
			PDFArray trimBox = page.Dictionary.GetArray("/TrimBox", null);
			if (trimBox != null)
				m_trimBox = new PDFRectangle(trimBox);
			PDFArray bleedBox = page.Dictionary.GetArray("/BleedBox", null);
			if (bleedBox != null)
				m_bleedBox = new PDFRectangle(bleedBox);
			// A negative /Rotate is written back as its positive equivalent, for example -90
			// becomes 270, so the file and the Rotation property agree.
			int rotationValue = page.Dictionary.GetInteger("/Rotate", 0);
			if (rotationValue < 0)
			{
				rotationValue = 360 + rotationValue;
				page.Dictionary.SetInteger("/Rotate", rotationValue);
			}
		}

		/// <summary>
		/// Page actions live in the /AA dictionary under /O (open) and /PC (close). A null action
		/// removes its key, and an /AA left empty is removed as well.
		/// </summary>
		private void SetAction(string actionKey, PDFAction action)
		{
			if (action != null)
			{
				PDFDictionary actions = Dictionary.GetDictionary("/AA", null);
				if (actions == null)
				{
					actions = new PDFDictionary();
					Dictionary.SetDictionary("/AA", actions);
				}
				actions.SetDictionary(actionKey, action.Dictionary);
			}
			else
			{
				// remove action
				PDFDictionary actions = Dictionary.GetDictionary("/AA", null);
				if (actions != null)
				{
					actions.Remove(actionKey);
					if (actions.Count == 0)
						Dictionary.Remove("/AA");
				}
			}
		}

		internal void PrepareCanvasForSaving()
		{
			// Only the resources and annotations are updated; the content streams are not changed
			// here.
			PDFDictionary resources = Dictionary.GetDictionary("/Resources", null);
			if (resources != null)
				PdfLayout.PageGeometry.SubsetFonts(resources);
			for (int i = 0; i < m_annotations.Count; i++)
				m_annotations[i].PrepareForSaving();
		}

		#region Canvas layering support

		internal virtual PDFArray GetCanvasContentsArray()
		{
			return this.Canvas.Layers.GetFinalLayerToWriteOn();
		}

		internal virtual PDFArray GetCanvasResourcesDictionary()
		{
			return this.Canvas.Layers.GetCurrentLayerResourcesDictionary();
		}

		internal virtual PDFArray GetCanvasExtGStateDictionary()
		{
			return this.Canvas.Layers.GetCurrentLayerExtGStateDictionary();
		}

		internal virtual PDFArray GetCanvasShadingDictionary()
		{
			return this.Canvas.Layers.GetCurrentLayerShadingDictionary();
		}
		#endregion

		/// <summary>
		/// Adds the evaluation notice at the bottom-left corner and near the top of the visible
		/// area, which is the crop box if there is one and the media box otherwise. The text
		/// includes this assembly's four-part version.
		/// </summary>
		internal void AddWatermarking()
		{
			Version version = Assembly.GetExecutingAssembly().GetName().Version;
			string text = string.Format(CultureInfo.InvariantCulture, "{0}.{1}.{2}.{3}",
				version.Major, version.Minor, version.Build, version.Revision);

			double[] pageBounds;

			pageBounds = m_mediaBox.ToArray();
			if (m_cropBox != null)
				pageBounds = m_cropBox.ToArray();
			// The q placed before all existing content and the Q at the start of the text stream
			// isolate the page's graphics state, so the notice is drawn from the default state.
			PDFCosObject resetTextState = new PDFCosObject();
			string resetTextStateContents = "q ";
			resetTextState.Stream = Encoding.ASCII.GetBytes(resetTextStateContents);
			PDFCosObject canvasLayer = new PDFCosObject();
			string canvasLayerContents = String.Format(CultureInfo.InvariantCulture,
				" Q /DeviceRGB cs 1 w 1 0 0 sc BT 0 Tr /Helv 16 Tf 1 0 0 1 {0:0.#####} {1:0.#####} Tm (PDF4NET evaluation version {3}) Tj 1 0 0 1 {0:0.#####} {2:0.#####} Tm (PDF4NET evaluation version {3}) Tj ET",
				pageBounds[0] + 2.0, pageBounds[1] + 2.0, pageBounds[3] - 16.0, text);
			canvasLayer.Stream = Encoding.ASCII.GetBytes(canvasLayerContents);
			PDFArray contents = Dictionary.GetArray("/Contents", null);
			contents.Insert(0, resetTextState);
			contents.Add(canvasLayer);
			Dictionary.SetArray("/Contents", contents);
			PDFDictionary resources = Dictionary.GetDictionary("/Resources", null);
			if (resources == null)
			{
				resources = new PDFDictionary();
				Dictionary.SetDictionary("/Resources", resources);
			}
			PDFDictionary pageFonts = resources.GetDictionary("/Font", null);
			if (pageFonts == null)
			{
				pageFonts = new PDFDictionary();
				resources.SetDictionary("/Font", pageFonts);
			}
			// A new Helvetica font is registered as /Helv in every case, replacing any entry with
			// that name, because the text stream uses /Helv.
			PDFCosObject helveticaFont = new PDFCosObject();
			helveticaFont.Dictionary.SetName("/Type", "/Font");
			helveticaFont.Dictionary.SetName("/Subtype", "/Type1");
			helveticaFont.Dictionary.SetName("/Encoding", "/WinAnsiEncoding");
			helveticaFont.Dictionary.SetName("/BaseFont", "/Helvetica");
			pageFonts.SetCosObject("/Helv", helveticaFont);
		}
		internal override PDFCosObject FindResource(PDFDictionary resourceCategory, PDFCosObject resourceKey)
		{
			// A result equal to the key means the lookup did not find the resource on this page,
			// so the sibling pages under the same /Parent are searched in order and the first
			// match is used.
			PDFCosObject resourceObject = base.FindResource(resourceCategory, resourceKey);
			if (resourceObject == resourceKey)
			{
				PDFDictionary parentPages = Dictionary.GetDictionary("/Parent", null);
				PDFArray kids = parentPages.GetArray("/Kids", null);
				for (int i = 0; i < kids.Length; i++)
				{
					PDFCosObject pageDictionary = kids.GetCosObject(i);
					if (pageDictionary != null)
					{
						resourceCategory = pageDictionary.Dictionary.GetDictionary("/Resources", null);
						resourceObject = base.FindResource(resourceCategory, resourceKey);
						if (resourceObject != resourceKey)
							break;
					}
				}
			}
			return resourceObject;
		}
		internal override PDFCosObject FindNamedResource(PDFDictionary resourceCategory, PDFCosObject resourceKey)
		{
			PDFCosObject resourceObject = base.FindNamedResource(resourceCategory, resourceKey);
			if (resourceObject == resourceKey)
			{
				PDFDictionary parentPages = Dictionary.GetDictionary("/Parent", null);
				PDFArray kids = parentPages.GetArray("/Kids", null);
				for (int i = 0; i < kids.Length; i++)
				{
					PDFCosObject pageDictionary = kids.GetCosObject(i);
					if (pageDictionary != null)
					{
						resourceCategory = pageDictionary.Dictionary.GetDictionary("/Resources", null);
						resourceObject = base.FindNamedResource(resourceCategory, resourceKey);
						if (resourceObject != resourceKey)
							break;
					}
				}
			}
			return resourceObject;
		}

		/// <summary>
		/// The rectangle is mapped through the page rotation by PageUtilities.
		/// </summary>
		internal override double[] TransformPoint(double x, double y, double width, double height)
		{
            DisplayRectangle rect = new DisplayRectangle(x, y, width, height);
            PDFRectangle r = PdfLayout.PageGeometry.ToPdfRectangle(rect, this);
            return r.ToArray();
		}
	}
}
