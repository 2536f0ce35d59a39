using System.Globalization;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
	/// <summary>
	/// A file specification written inline: &lt;&lt; /Type /Filespec /FS /URL /F (url) &gt;&gt;.
	/// </summary>
	internal class PDFFileSpecification : PDFObject
	{
		/// <summary>
		/// Gets or sets the file name or URL.
		/// </summary>
		internal string Value { get; set; }

		internal override void Save(CosSaveSession sessions, PDFSecurityManager securityManager, long objId)
		{
			WriteValueToStream(sessions.DestinationStream, "<< /Type /Filespec /FS /URL /F ");
			new PDFString(Value).Save(sessions, securityManager, objId);
			WriteValueToStream(sessions.DestinationStream, " >>");
		}

		protected internal override PDFObject CloneObject(System.Collections.Hashtable cloningCache)
		{
			PDFFileSpecification copy = new PDFFileSpecification();
			copy.Value = Value;
			return copy;
		}
	}
}
