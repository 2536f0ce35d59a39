namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// The collection that specifies options of loading content of the PDF document.
	/// By default loading of all PDF document content, including page content, bookmarks, threads, destinations, JavaScript,
	/// attachments and structure or logical structure or tag tree, is performed.
	/// </summary>
	public class PDFDocumentLoadOptions
	{
		/// <summary>
		/// Null means no decryption password is supplied; only the byte[] constructor or the
		/// Password property sets one.
		/// </summary>
		private byte[] password = null;
		/// <summary>
		/// Bookmark cycle checking is off by default in every constructor.
		/// </summary>
		private bool checkCyclicBookmarks = false;

		/// <summary>
		/// Page canvas creation stays on even when the load flag is false.
		/// </summary>
		private bool createPageCanvas = true;
		private bool loadPageContent = true;
		private bool loadBookmarks = true;
		private bool loadThreads = true;
		private bool loadDestinations = true;
		private bool loadJavaScript = true;
		private bool loadDocumentAttachments = true;
		private bool loadStructureTree = true;

		/// <summary>
		/// Constructor.
		/// Creates an instance of PDFDocumentLoadOptions collection with loading 
		/// of all PDF document content loading (default values of all loading options to "true").
		/// </summary>
		public PDFDocumentLoadOptions()
			: this(true)
		{
		}

		/// <summary>
		/// Creates an instance of PDFDocumentLoadOptions collection by specifying the "load" parameter.
		/// </summary>
		/// <param name="load">
		/// Indicates the value (default value of all loading options).
		/// Specify "true" value to load all PDF document content (default behaviour).
		/// Specify "false" value to load only document's main properties.
		/// </param>
		public PDFDocumentLoadOptions(bool load)
		{
			// The load flag sets only the seven content options; CreatePageCanvas,
			// CheckCyclicBookmarks and Password get fixed values whatever it is.
			this.loadPageContent = load;
			this.loadBookmarks = load;
			this.loadThreads = load;
			this.loadDestinations = load;
			this.loadJavaScript = load;
			this.loadDocumentAttachments = load;
			this.loadStructureTree = load;
			this.password = null;
			// Even a "properties only" instance still creates page canvases unless the property is
			// changed afterwards.
			this.createPageCanvas = true;
			this.checkCyclicBookmarks = false;
		}

		/// <summary>
		/// Constructor.
		/// Specifies the password needed to decrypt the document.
		/// Sets the default values[true] for all loading options.
		/// </summary>
		/// <param name="password">
		/// Specifies the password needed to decrypt the document.
		/// </param>
		public PDFDocumentLoadOptions(byte[] password)
			: this()
		{
			// This runs after this(), so all load options are already true and only the password
			// differs from the default constructor.
			this.password = password;
		}

		/// <summary>
		/// The byte[] array with the password needed to decrypt the document.
		/// </summary>
		public byte[] Password
		{
			get
			{
				return password;
			}
			set
			{
				// The array is stored as given, so later changes the caller makes to its contents
				// are seen here.
				password = value;
			}
		}

		/// <summary>
		/// Gets or sets whether the bookmarks are checked for cycles
		/// while loading the document.
		/// </summary>
		public bool CheckCyclicBookmarks
		{
			get
			{
				return checkCyclicBookmarks;
			}
			set
			{
				checkCyclicBookmarks = value;
			}
		}

		/// <summary>
		/// Gets or sets whether to create page canvas at first
		/// document loading or not.
		/// </summary>
		public bool CreatePageCanvas
		{
			get
			{
				return createPageCanvas;
			}
			set
			{
				createPageCanvas = value;
			}
		}

		/// <summary>
		/// Gets or sets whether load or not the page content into the PDF document.
		/// </summary>
		public bool LoadPageContent
		{
			get
			{
				return loadPageContent;
			}
			set
			{
				loadPageContent = value;
			}
		}

		/// <summary>
		/// Gets or sets whether load or not the PDF document bookmarks while loading the document.
		/// </summary>
		public bool LoadBookmarks
		{
			get
			{
				return loadBookmarks;
			}
			set
			{
				loadBookmarks = value;
			}
		}

		/// <summary>
		/// Gets or sets whether load or not the PDF document threads while loading the document.
		/// </summary>
		public bool LoadThreads
		{
			get
			{
				return loadThreads;
			}
			set
			{
				loadThreads = value;
			}
		}

		/// <summary>
		/// Gets or sets whether load or not the PDF document destinations while loading the document.
		/// </summary>
		public bool LoadDestinations
		{
			get
			{
				return loadDestinations;
			}
			set
			{
				loadDestinations = value;
			}
		}

		/// <summary>
		/// Gets or sets whether load or not document JavaScript while loading the document.
		/// </summary>
		public bool LoadJavaScript
		{
			get
			{
				return loadJavaScript;
			}
			set
			{
				loadJavaScript = value;
			}
		}

		/// <summary>
		/// Gets or sets whether load or not the PDF document attachments while loading the document.
		/// </summary>
		public bool LoadDocumentAttachments
		{
			get
			{
				return loadDocumentAttachments;
			}
			set
			{
				loadDocumentAttachments = value;
			}
		}

		/// <summary>
		/// Gets or sets whether load or not the PDF document structure tree while loading the document.
		/// </summary>
		public bool LoadStructureTree
		{
			get
			{
				return loadStructureTree;
			}
			set
			{
				loadStructureTree = value;
			}
		}
	}
}
