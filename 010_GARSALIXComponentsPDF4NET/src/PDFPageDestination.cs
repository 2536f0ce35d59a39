using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents a page destination in a PDF document.
    /// </summary>
    public class PDFPageDestination : PDFDirectDestination
    {
        /// <summary>
        /// Index 0 of the raw destination array holds the page reference; this field is not filled
        /// from a loaded array.
        /// </summary>
        private PDFPage m_destinationPage;

        /// <summary>
        /// Initializes a new instance of <see cref="PDFPageDestination"/> class.
        /// </summary>
        public PDFPageDestination()
            : base()
        {
        }

        internal PDFPageDestination(PDFArray rawDestination)
        {
            this.RawDestination = rawDestination;
        }

        /// <summary>
        /// Gets or sets the page referenced by the current instance.
        /// </summary>
        public PDFPage Page
        {
            get
            {
                return m_destinationPage;
            }
            set
            {
                // Only a change of page rewrites index 0 of the raw destination.
                if (m_destinationPage != value)
                {
                    m_destinationPage = value;
                    if (m_destinationPage == null)
                    {
                        // A null page is written as a PDF null so the array keeps its layout.
                        this.RawDestination[0] = new PDFNull();
                    }
                    else
                    {
                        this.RawDestination[0] = m_destinationPage.RawPage;
                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets a value specifying the vertical coordinate to be displayed at the top edge of the window.
        /// </summary>
        public override double Top
        {
            get
            {
                // The stored value is measured from the page bottom; with a page, it is flipped so
                // Top counts from the top edge, e.g. height 792 and stored 692 give 100.
                double top = base.Top;
                if (this.Page != null)
                {
                    top = this.Page.Height - top;
                }
                return top;
            }
            set
            {
                if (this.Page != null)
                {
                    // The same flip is applied before storing, so a page must be set before Top
                    // for the flip to apply.
                    value = this.Page.Height - value;
                }
                base.Top = value;
            }
        }
    }
}
