using System;
using GARSALIX.Components.PDF4NET.Cos;
using System.Globalization;

namespace GARSALIX.Components.PDF4NET
{
	/// <summary>
	/// Defines an object which specifies a rectangle.
	/// </summary>
	/// <remarks>This is a non-represetational object and represents a property on a PDF dictionary object. This object can then be used on different aspects where it is required, e.g., a media box, a crop box, etc.</remarks>
	public class PDFRectangle
	{
        /// <summary>
        /// The rectangle is held as the raw four-number array [llx lly urx ury], so changes made
        /// through this object write directly into the dictionary that shares the array.
        /// </summary>
        PDFArray rectangle;

		/// <summary>
		/// Creates a new PDFRectangle.
		/// </summary>
		public PDFRectangle() { rectangle = new PDFArray(new double[] { 0, 0, 0, 0 }); }
		/// <summary>
		/// Creates a new PDFRectangle.
		/// </summary>
		/// <param name="llx">llx coordinate of the rectangle.</param>
		/// <param name="lly">lly coordinate of the rectangle.</param>
		/// <param name="urx">urx coordinate of the rectangle.</param>
		/// <param name="ury">ury coordinate of the rectangle.</param>
		public PDFRectangle(double llx, double lly, double urx, double ury) : this()
		{
			this.LLX = llx;
			this.LLY = lly;
			this.URX = urx;
			this.URY = ury;
		}

        /// <summary>
        /// The array is shared, not copied; this is how page boxes stay linked to the page
        /// dictionary.
        /// </summary>
        internal PDFRectangle(PDFArray rawRectangle)
		{
			this.rectangle = rawRectangle;
		}
		/// <summary>
		/// The coordinates are normalised so that lower-left is not above upper-right. For example,
		/// [10 20 5 2] becomes [5 2 10 20]. The caller's array is reordered in place.
		/// </summary>
		internal PDFRectangle(double[] rectArray)
		{
			if (rectArray[0] > rectArray[2])
			{
				double temp = rectArray[0];
				rectArray[0] = rectArray[2];
				rectArray[2] = temp;
			}
			if (rectArray[1] > rectArray[3])
			{
				double temp = rectArray[1];
				rectArray[1] = rectArray[3];
				rectArray[3] = temp;
			}
			rectangle = new PDFArray(rectArray);
		}

        internal PDFArray RawRectangle
        {
            get { return this.rectangle; }
            set { this.rectangle = value; }
        }
		/// <summary>
		/// Lower left x coordinate.
		/// </summary>
		public double LLX
		{
			get
			{
				return this.rectangle.GetDouble(0);
			}
			set
			{
                this.rectangle[0] = new PDFNumber(value);
			}
		}
		/// <summary>
		/// Lower left y coordinate.
		/// </summary>
        public double LLY
		{
			get
			{
				return this.rectangle.GetDouble(1);
			}
			set
			{
                this.rectangle[1] = new PDFNumber(value);
			}
		}
		/// <summary>
		/// Upper right x coordinate.
		/// </summary>
        public double URX
		{
			get
			{
				return this.rectangle.GetDouble(2);
			}
			set
			{
				this.rectangle[2] = new PDFNumber(value);
			}
		}
		/// <summary>
		/// Upper right y coordinate.
		/// </summary>
        public double URY
		{
			get
			{
				return this.rectangle.GetDouble(3);
			}
			set
			{
				this.rectangle[3] = new PDFNumber(value);
			}
		}
		/// <summary>
		/// The width of the rectangle calculated by URX - LLX.
		/// </summary>
		public double Width
		{
			get
			{
				return URX - LLX;
			}
			set
			{
				// A zero or positive width moves only URX, so LLX stays fixed.
				if (value < 0)
					throw new ArgumentOutOfRangeException("Width cannot be less than zero.");
				URX = LLX + value;
			}
		}
		/// <summary>
		/// The height of the rectangle calculated by URY - LLY.
		/// </summary>
        public double Height
		{
			get
			{
				return URY - LLY;
			}
			set
			{
				if (value < 0)
					throw new ArgumentOutOfRangeException("Height cannot be less than zero.");
				URY = LLY + value;
			}
		}

        /// <summary>
		/// Returns a string containing a human-readable form of this PDFRectangle.
		/// </summary>
		/// <returns>A string representing this PDFRectangle.</returns>
		public override string ToString()
		{
            return String.Format(CultureInfo.InvariantCulture,
                "[LLX:{0:0.######} LLY:{1:0.######} URX:{2:0.######} URY:{3:0.######} W:{4:0.######} H:{5:0.######} ]",
				LLX, LLY, URX, URY, Width, Height);
		}

		internal double[] ToArray()
		{
			return this.rectangle.ToDoubleArray();
		}

		/// <summary>
		/// A rectangle counts as empty when it has no array or when all four coordinates are zero.
		/// </summary>
		internal bool IsEmpty
		{
			get
			{
				return (rectangle == null || (LLX == 0 && LLY == 0 && URX == 0 && URY == 0));
			}
		}
	}
}
