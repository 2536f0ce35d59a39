using System.Drawing;

namespace EvreRex.Common.ScrollBar
{
    /// <summary>
    /// Defines when the scroll bar should be visible.
    /// </summary>
    public enum ScrollBarVisibilityEnum
    {
        /// <summary>
        /// Alway draw the scroll bar; EXCEPT if there is less content than fits on the parent.
        /// </summary>
        AlwaysVisible,
        /// <summary>
        /// Only draw the bar during scrolling; gradually fade the bar out after stopping.
        /// </summary>
        VisibleDuringScrolling
    }

    /// <summary>
    /// Interface for a scrollable component.
    /// </summary>
    public interface IScrollable
    {
        /// <summary>
        /// Sets the current coordinates that should be drawn.
        /// </summary>
        Point ScrollOffset { get; set; }

        /// <summary>
        /// Gets the dimensions of the view on this component.
        /// </summary>
        Size ViewDimension { get; }

        /// <summary>
        /// Gets the dimensions of the view focused on this component.
        /// </summary>
        Size DocumentDimension { get; }
    }
}
