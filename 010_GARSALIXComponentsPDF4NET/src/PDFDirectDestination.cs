using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// A destination given as an explicit array [page /XYZ left top zoom].
	/// </summary>
	public abstract class PDFDirectDestination
	{
		private PDFArray rawDestination;

		protected PDFDirectDestination()
		{
			rawDestination = new PDFArray();
			rawDestination.Add(new PDFNull());
			rawDestination.Add(new PDFName("/XYZ"));
			rawDestination.Add(new PDFNull());
			rawDestination.Add(new PDFNull());
			rawDestination.Add(new PDFNull());
		}

		/// <summary>
		/// Gets or sets the destination array.
		/// </summary>
		internal PDFArray RawDestination
		{
			get { return rawDestination; }
			set { rawDestination = value; }
		}

		/// <summary>
		/// Gets or sets the top coordinate, as stored in the array (from the page bottom).
		/// </summary>
		public virtual double Top
		{
			get
			{
				PDFNumber top = rawDestination.Length > 3 ? rawDestination[3] as PDFNumber : null;
				return top != null ? top.Value : 0;
			}
			set
			{
				if (rawDestination.Length > 3)
					rawDestination[3] = new PDFNumber(value);
			}
		}
	}
}
