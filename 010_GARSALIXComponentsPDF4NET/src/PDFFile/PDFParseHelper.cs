using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.PDFFile
{
	/// <summary>
	/// Helper class holding the PDF file parser.
	/// </summary>
	internal class PDFParseHelper
	{
		PDFFileParser parser;

		/// <summary>
		/// Constructor.
		/// </summary>
		internal PDFParseHelper()
		{
			// Each helper starts with its own parser, which holds a new catalog with an empty page
			// tree.
			this.parser = new PDFFileParser();
		}

		/// <summary>
		/// Gets or sets the PDF file parser.
		/// </summary>
		internal PDFFileParser Parser
		{
			get { return parser; }
			set { parser = value; }
		}
	}
}
