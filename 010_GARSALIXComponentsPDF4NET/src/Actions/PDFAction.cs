using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Actions
{
	/// <summary>
	/// Base of the actions: an action dictionary (/Type /Action) with its /S type.
	/// </summary>
	public abstract class PDFAction
	{
		private PDFDictionary dictionary;

		internal PDFAction(string actionType)
		{
			dictionary = new PDFDictionary();
			dictionary.SetName("/Type", "/Action");
			dictionary.SetName("/S", actionType);
		}

		internal PDFAction(PDFDictionary dictionary)
		{
			this.dictionary = dictionary;
		}

		/// <summary>
		/// Gets the action dictionary.
		/// </summary>
		internal PDFDictionary Dictionary
		{
			get { return dictionary; }
		}

		/// <summary>
		/// Wraps an action dictionary read from a file; go-to and JavaScript actions get their own
		/// class, and null is returned for the other types.
		/// </summary>
		internal static PDFAction FromDictionary(PDFDictionary dictionary)
		{
			if (dictionary == null)
				return null;
			string type = dictionary.GetString("/S", "");
			if (type == "/GoTo")
				return new PDFGoToAction(dictionary);
			if (type == "/JavaScript")
				return new PDFJavaScriptAction(dictionary);
			return null;
		}
	}

	/// <summary>
	/// Action that goes to a page of this document.
	/// </summary>
	public class PDFGoToAction : PDFAction
	{
		private PDFPageDestination destination;

		public PDFGoToAction()
			: base("/GoTo")
		{
		}

		internal PDFGoToAction(PDFDictionary dictionary)
			: base(dictionary)
		{
			PDFArray raw = dictionary.GetArray("/D", null);
			if (raw != null)
				destination = new PDFPageDestination(raw);
		}

		/// <summary>
		/// Gets or sets the destination.
		/// </summary>
		public PDFPageDestination Destination
		{
			get { return destination; }
			set
			{
				destination = value;
				if (value == null)
					Dictionary.Remove("/D");
				else
					Dictionary.SetArray("/D", value.RawDestination);
			}
		}
	}

	/// <summary>
	/// Action that runs a JavaScript.
	/// </summary>
	public class PDFJavaScriptAction : PDFAction
	{
		public PDFJavaScriptAction()
			: base("/JavaScript")
		{
		}

		public PDFJavaScriptAction(string script)
			: this()
		{
			Script = script;
		}

		internal PDFJavaScriptAction(PDFDictionary dictionary)
			: base(dictionary)
		{
		}

		/// <summary>
		/// Gets or sets the script.
		/// </summary>
		public string Script
		{
			get { return Dictionary.GetString("/JS", ""); }
			set { Dictionary.SetString("/JS", value); }
		}
	}
}
