using System.Drawing;

namespace EvreRex.Common.TouchInput
{
    /// <summary>
    /// Defines all events usually used.
    /// </summary>
    public enum TouchEventType
    {
        /// <summary>
        /// On MouseDown event.
        /// </summary>
        TouchDown,
        /// <summary>
        /// On MouseUp event.
        /// </summary>
        TouchUp,
        /// <summary>
        /// On Click event (TouchDown, TouchUp, Tap).
        /// </summary>
        Tap,
        /// <summary>
        /// Drag scroll event (TouchDown, Drag, ...).
        /// </summary>
        Drag,
        /// <summary>
        /// Is thrown once at the end of a drag.
        /// </summary>
        DragComplete,
        /// <summary>
        /// Kinetic screen move (TouchDown, Drag, ..., DragComplete, KineticMove).
        /// </summary>
        KineticMove,
        /// <summary>
        /// The end of a kinetic scroll is reached.
        /// </summary>
        KineticComplete
    }

    /// <summary>
    /// Describes the moving direction of the touch event.
    /// </summary>
    public enum MovingDirection
    {
        /// <summary>
        /// Moving coordinate is less than ZERO. Points left or upwards.
        /// </summary>
        Negative,
        /// <summary>
        /// Moving coordinate is greater than ZERO. Points right or downwards.
        /// </summary>
        Positive,
        /// <summary>
        /// No moving.
        /// </summary>
        Zero
    }

    /// <summary>
    /// Interface for touchable components.
    /// </summary>
    public interface ITouchable
    {
        /// <summary>
        /// Ptr to the handler function.
        /// </summary>
        /// <param name="e">Event that occurrs.</param>
        /// <param name="beginX">Start x value of the event.</param>
        /// <param name="beginY">Start y value of the event.</param>
        /// <param name="endX">End x value of the event.</param>
        /// <param name="endY">End y value of the event.</param>
        void TouchAction(TouchEventType e, int beginX, int beginY, int endX, int endY);

        /// <summary>
        /// Size of the displayed component.
        /// </summary>
        Size ViewDimensions { get; }
        /// <summary>
        /// Size of the whole scrollable content.
        /// </summary>
        Size DocumentDimensions { get; }

        /// <summary>
        /// Scroll position in horizontal directrion like scrolling through the content.
        /// </summary>
        int OffsetX { get; set; }

        /// <summary>
        /// Scroll position in vertical direction like scrolling through the content.
        /// </summary>
        int OffsetY { get; set; }
    }
}
