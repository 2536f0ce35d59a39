using System;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a remote page destination in a PDF document.
    /// </summary>
    public class PDFRemotePageDestination : PDFDirectDestination
    {
        /// <summary>
        /// Initializes a new instance of <see cref="PDFRemotePageDestination"/> class.
        /// </summary>
        public PDFRemotePageDestination()
            : base()
        {
        }

        internal PDFRemotePageDestination(PDFArray rawDestination)
        {
            this.RawDestination = rawDestination;
        }

        /// <summary>
        /// Represents the page number of the destination.
        /// The first page is 0, the second 1, and so on.
        /// </summary>
        public int PageNumber
        {
            get
            {
                // Throws if index 0 is not a number, for example a page reference or null.
                PDFNumber pageNumberObject = this.RawDestination.GetItem(0) as PDFNumber;
                return (int)(pageNumberObject).Value;
            }
            set
            {
                // Negative numbers are rejected; there is no upper limit, since the target
                // document is not open here.
                if (value < 0)
                {
                    throw new ArgumentOutOfRangeException("PageNumber", "PageNumber cannot be less than 0.");
                }
                PDFNumber pageNumberObject = this.RawDestination.GetItem(0) as PDFNumber;
                if (pageNumberObject == null)
                {
                    // A non-number at index 0 is replaced by a new number object.
                    pageNumberObject = new PDFNumber();
                    this.RawDestination[0] = pageNumberObject;
                }
                pageNumberObject.Value = value;
            }
        }
    }
}
