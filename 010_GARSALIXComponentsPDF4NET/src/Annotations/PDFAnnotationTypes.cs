using GARSALIX.Components.PDF4NET.Actions;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Annotations
{
	/// <summary>
	/// A link: clicking its rectangle runs its action (go to a page, open a file, run a script).
	/// It draws no border.
	/// </summary>
	public class PDFLinkAnnotation : PDFAnnotation
	{
		private PDFAction action;

		public PDFLinkAnnotation()
		{
			annotationType = PDFAnnotationType.Link;
			RawAnnotation.SetName("/Subtype", "/Link");
			RawAnnotation.SetArray("/Border", new PDFArray(new double[] { 0, 0, 0 }));
		}

		/// <summary>
		/// Gets or sets the action run when the link is clicked.
		/// </summary>
		public PDFAction Action
		{
			get { return action; }
			set
			{
				action = value;
				if (value == null)
					RawAnnotation.Remove("/A");
				else
					RawAnnotation.SetDictionary("/A", value.Dictionary);
			}
		}
	}

	/// <summary>
	/// A rubber stamp with one of the standard names (Approved, AsIs, Confidential, Departmental,
	/// Draft, Experimental, Expired, Final, ForComment, ForPublicRelease, NotApproved,
	/// NotForPublicRelease, Sold, TopSecret). Its standard appearance comes from the resource
	/// StampAnnotationResourceNames gives for the name; those resources are not shipped (missing
	/// art), so the stamp shows a blank appearance unless one is set.
	/// </summary>
	public class PDFStampAnnotation : PDFAnnotation
	{
		public PDFStampAnnotation()
			: this("Draft")
		{
		}

		public PDFStampAnnotation(string stampName)
		{
			annotationType = PDFAnnotationType.Stamp;
			RawAnnotation.SetName("/Subtype", "/Stamp");
			StampName = stampName;
		}

		/// <summary>
		/// Gets or sets the standard name of the stamp, such as "Approved".
		/// </summary>
		public string StampName
		{
			get { return RawAnnotation.GetString("/Name", "/Draft").Substring(1); }
			set
			{
				RawAnnotation.SetName("/Name", "/" + value);
				InitializeAppearance();
			}
		}
	}
}
