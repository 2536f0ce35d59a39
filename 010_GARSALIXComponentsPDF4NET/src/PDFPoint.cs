using System.Drawing;

namespace GARSALIX.Components.PDF4NET
{
    /// <summary>
    /// Represents an x-coordinate and a y-coordinate in the Cartesian plane.
    /// </summary>
    public class PDFPoint
    {
        /// <summary>
        /// Coordinates are plain doubles with no unit or range checks.
        /// </summary>
        private double m_x;
        private double m_y;

        /// <summary>
        /// Initializes a new instance of <see cref="PDFPoint"/> class.
        /// </summary>
        public PDFPoint()
        {
            m_x = 0;
            m_y = 0;
        }

        /// <summary>
        /// Initializes a new instance of <see cref="PDFPoint"/> class.
        /// </summary>
        /// <param name="point">Struct that represents a location in a two-dimensional plane.</param>
        public PDFPoint(Point point)
        {
            // Integer System.Drawing coordinates are widened to double without loss.
            m_x = point.X;
            m_y = point.Y;
        }

        /// <summary>
        /// Initializes a new instance of <see cref="PDFPoint"/> class.
        /// </summary>
        /// <param name="x">The horizontal position of the point.</param>
        /// <param name="y">The vertical position of the point.</param>
        public PDFPoint(double x, double y)
        {
            m_x = x;
            m_y = y;
        }

        /// <summary>
        /// Gets or sets the value of x-coordinate.
        /// </summary>
        public double X
        {
            get
            {
                return m_x;
            }
            set
            {
                m_x = value;
            }
        }

        /// <summary>
        /// Gets or sets the value of y-coordinate.
        /// </summary>
        public double Y
        {
            get
            {
                return m_y;
            }
            set
            {
                m_y = value;
            }
        }
    }
}
