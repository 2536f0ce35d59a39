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
		/// Wraps an action dictionary read from a file in the class of its /S type; null is
		/// returned for the types that have none.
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
			if (type == "/GoToR")
				return new PDFRemoteGoToAction(dictionary);
			if (type == "/Named")
				return new PDFNamedAction(dictionary);
			if (type == "/SubmitForm")
				return new PDFSubmitFormAction(dictionary);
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

	/// <summary>
	/// Action that goes to a page of another PDF file.
	/// </summary>
	public class PDFRemoteGoToAction : PDFAction
	{
		private PDFRemotePageDestination destination;

		public PDFRemoteGoToAction()
			: base("/GoToR")
		{
		}

		internal PDFRemoteGoToAction(PDFDictionary dictionary)
			: base(dictionary)
		{
			PDFArray raw = dictionary.GetArray("/D", null);
			if (raw != null)
				destination = new PDFRemotePageDestination(raw);
		}

		/// <summary>
		/// Gets or sets the file to open.
		/// </summary>
		public string FileName
		{
			get { return Dictionary.GetString("/F", ""); }
			set { Dictionary.SetString("/F", value); }
		}

		/// <summary>
		/// Gets or sets the destination in that file (its page by number, 0 the first).
		/// </summary>
		public PDFRemotePageDestination Destination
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

		/// <summary>
		/// Gets or sets whether the file opens in a new window.
		/// </summary>
		public bool NewWindow
		{
			get { return Dictionary.GetBoolean("/NewWindow", false); }
			set { Dictionary.SetBoolean("/NewWindow", value); }
		}
	}

	/// <summary>
	/// Action that runs one of the viewer's own commands (next page, print, ...).
	/// </summary>
	public class PDFNamedAction : PDFAction
	{
		public PDFNamedAction()
			: this(NamedAction.NextPage)
		{
		}

		public PDFNamedAction(NamedAction namedAction)
			: base("/Named")
		{
			NamedAction = namedAction;
		}

		internal PDFNamedAction(PDFDictionary dictionary)
			: base(dictionary)
		{
		}

		/// <summary>
		/// Gets or sets the command.
		/// </summary>
		public NamedAction NamedAction
		{
			get { return (NamedAction)System.Enum.Parse(typeof(NamedAction), Dictionary.GetString("/N", "/NextPage").Substring(1)); }
			set { Dictionary.SetName("/N", "/" + value.ToString()); }
		}
	}

	/// <summary>
	/// Action that sends the form data to a URL, in the chosen format.
	/// </summary>
	public class PDFSubmitFormAction : PDFAction
	{
		// /Flags bits that choose the format: ExportFormat (HTML), XFDF and SubmitPDF; FDF is none.
		private const int ExportFormat = 4, Xfdf = 32, SubmitPdf = 256;

		public PDFSubmitFormAction()
			: base("/SubmitForm")
		{
		}

		public PDFSubmitFormAction(string url, SubmitDataFormat dataFormat)
			: this()
		{
			Url = url;
			DataFormat = dataFormat;
		}

		internal PDFSubmitFormAction(PDFDictionary dictionary)
			: base(dictionary)
		{
		}

		/// <summary>
		/// Gets or sets the URL the data goes to.
		/// </summary>
		public string Url
		{
			get
			{
				Cos.PDFFileSpecification url = Dictionary.GetObject("/F") as Cos.PDFFileSpecification;
				return url != null ? url.Value : "";
			}
			set { Dictionary.SetFileSpecification("/F", value); }
		}

		/// <summary>
		/// Gets or sets the format the data is sent in.
		/// </summary>
		public SubmitDataFormat DataFormat
		{
			get
			{
				int flags = Dictionary.GetInteger("/Flags", 0);
				if ((flags & SubmitPdf) != 0) return SubmitDataFormat.PDF;
				if ((flags & Xfdf) != 0) return SubmitDataFormat.XFDF;
				if ((flags & ExportFormat) != 0) return SubmitDataFormat.HTML;
				return SubmitDataFormat.FDF;
			}
			set
			{
				int flags = Dictionary.GetInteger("/Flags", 0) & ~(ExportFormat | Xfdf | SubmitPdf);
				if (value == SubmitDataFormat.HTML) flags |= ExportFormat;
				if (value == SubmitDataFormat.XFDF) flags |= Xfdf;
				if (value == SubmitDataFormat.PDF) flags |= SubmitPdf;
				Dictionary.SetInteger("/Flags", flags);
			}
		}
	}
}
