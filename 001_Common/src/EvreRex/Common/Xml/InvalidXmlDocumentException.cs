using System;

namespace EvreRex.Common.Xml
{
	///<summary>
	///Exception to be thrown when the parser detects that an XML file is invalid
	///</summary>
	public class InvalidXmlDocumentException : System.Exception
	{
		public InvalidXmlDocumentException(string sMessage) : base(sMessage) {}
		/// <summary>
		/// Keeps the lower-level failure reachable through InnerException.
		/// </summary>
		public InvalidXmlDocumentException(string sMessage, System.Exception innerException) :
			base(sMessage, innerException) { }
	}
}
