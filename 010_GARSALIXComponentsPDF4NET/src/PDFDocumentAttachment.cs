using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// A file attached to the document: a file specification (/Type /Filespec) whose /EF entry
	/// holds the embedded file stream.
	/// </summary>
	public class PDFDocumentAttachment
	{
		private PDFFileSpecification fileSpecification;

		public PDFDocumentAttachment()
		{
			fileSpecification = new PDFFileSpecification();
			fileSpecification.EmbeddedFile = new PDFEmbeddedFile();
		}

		internal PDFDocumentAttachment(PDFCosObject attachmentObject)
		{
			fileSpecification = new PDFFileSpecification(attachmentObject);
		}

		internal PDFCosObject AttachmentObject
		{
			get { return fileSpecification.FileSpecificationObject; }
		}

		/// <summary>
		/// Gets or sets the file name shown by the viewer.
		/// </summary>
		public string FileName
		{
			get { return fileSpecification.FileName; }
			set { fileSpecification.FileName = value; }
		}

		/// <summary>
		/// Gets or sets the content of the attached file.
		/// </summary>
		public byte[] FileData
		{
			get { return EmbeddedFile.FileData; }
			set { EmbeddedFile.FileData = value; }
		}

		/// <summary>
		/// Gets or sets the MIME type of the attached file, such as "text/plain".
		/// </summary>
		public string MimeType
		{
			get { return EmbeddedFile.MimeType; }
			set { EmbeddedFile.MimeType = value; }
		}

		/// <summary>
		/// Gets the embedded file; one read from a file is wrapped from its /EF /F stream.
		/// </summary>
		internal PDFEmbeddedFile EmbeddedFile
		{
			get
			{
				if (fileSpecification.EmbeddedFile == null)
				{
					PDFDictionary ef = AttachmentObject.Dictionary.GetDictionary("/EF", null);
					PDFCosObject stream = ef != null ? ef.GetCosObject("/F", null) : null;
					fileSpecification.EmbeddedFile = stream != null ? new PDFEmbeddedFile(stream) : new PDFEmbeddedFile();
				}
				return fileSpecification.EmbeddedFile;
			}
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
		internal static string ConvertMimeTypeStrFromPDFToSystem(string mimeType)
		{
			return mimeType.Replace("#2F", "/").Replace("#2f", "/");
		}

		internal static string ConvertMimeTypeStrFromSystemToPDF(string mimeType)
		{
			return mimeType.Replace("/", "#2F");
		}
	}
}
