namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// The PDFDocumentSaveOptions class.
	/// </summary>
	public class PDFDocumentSaveOptions
	{
		bool fastWebView;
		bool incrementalUpdate;
		PDFDocumentSaveFormat saveFormat;

		/// <summary>
        /// Constructor.
		/// Creates an instance of PDFDocumentSaveOptions collection with the following default options:
        /// - Without Fast Web View;
		/// - Without incremental update.
		/// </summary>
		public PDFDocumentSaveOptions()
		{
			fastWebView = false;
			incrementalUpdate = false;
			// Regular is the only member of PDFDocumentSaveFormat.
			saveFormat = PDFDocumentSaveFormat.Regular;	
		}

		/// <summary>
		/// Copies only the fast web view and incremental flags; saveFormat keeps its enum default,
		/// which is Regular as the first member.
		/// </summary>
		internal PDFDocumentSaveOptions(PDFDocumentSaveOptions dso)
		{
			fastWebView = dso.FastWebView;
			incrementalUpdate = dso.IncrementalUpdate;
		}

		/// <summary>
		/// Specifies whether the document should be saved in
		/// so-called Fast Web View format or not.
		/// </summary>
		public bool FastWebView
		{
			get
			{
				return fastWebView;
			}
			set
			{
				fastWebView = value;
			}
		}

		/// <summary>
        /// Gets or sets whether the document should be saved 
		/// incrementally or not.
		/// </summary>
		public bool IncrementalUpdate
		{
			get
			{
				return incrementalUpdate;
			}
			set
			{
				incrementalUpdate = value;
			}
		}

		/// <summary>
		/// Gets or sets the save format of PDF document.
		/// Default value is Regular.
		/// <p>
		/// Note: Currently Regular is the only implemented format. Other parameter values are undefined.
		/// </p>
		/// </summary>
		public PDFDocumentSaveFormat SaveFormat
		{
			get
			{
				return saveFormat;
			}
			set
			{
				saveFormat = value;
			}
		}
	}
}
