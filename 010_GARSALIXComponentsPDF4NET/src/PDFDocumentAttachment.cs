using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// A file attached to the document: a file specification (/Type /Filespec) whose /EF entry
	/// holds the embedded file stream.
	/// </summary>
	public class PDFDocumentAttachment
	{
		private PDFCosObject attachmentObject;
		private PDFEmbeddedFile embeddedFile;

		public PDFDocumentAttachment()
		{
			attachmentObject = new PDFCosObject();
			attachmentObject.Dictionary.SetName("/Type", "/Filespec");
			embeddedFile = new PDFEmbeddedFile();
			PDFDictionary ef = new PDFDictionary();
			ef.SetCosObject("/F", embeddedFile.EmbeddedFileObject);
			attachmentObject.Dictionary.SetDictionary("/EF", ef);
		}

		internal PDFDocumentAttachment(PDFCosObject attachmentObject)
		{
			this.attachmentObject = attachmentObject;
		}

		internal PDFCosObject AttachmentObject
		{
			get { return attachmentObject; }
		}

		/// <summary>
		/// Gets or sets the file name shown by the viewer.
		/// </summary>
		public string FileName
		{
			get { return attachmentObject.Dictionary.GetString("/F", ""); }
			set { attachmentObject.Dictionary.SetString("/F", value); }
		}

		/// <summary>
		/// Gets the embedded file (null for an attachment read from a file).
		/// </summary>
		internal PDFEmbeddedFile EmbeddedFile
		{
			get { return embeddedFile; }
		}
	}

	/// <summary>
	/// A name tree node: a /Names array of key and value pairs.
	/// </summary>
	internal class PDFNameTree : PDFCosObject
	{
	}
}

namespace GARSALIX.Components.PDF4NET.Codec
{
	/// <summary>
	/// Converts MIME types between the "text/plain" form and the name form "text#2Fplain".
	/// </summary>
	internal static class PDFClipboardStream
	{
		internal static string ConvertMimeTypeStrFromSystemToPDF(string mimeType)
		{
			return mimeType.Replace("#2F", "/").Replace("#2f", "/");
		}

		internal static string ConvertMimeTypeStrFromPDFToSystem(string mimeType)
		{
			return mimeType.Replace("/", "#2F");
		}
	}
}
