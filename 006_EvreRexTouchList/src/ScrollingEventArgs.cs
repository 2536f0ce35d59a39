/*
 * Event data for scrolling; it carries the view offset as a Point that is set once when
 * constructed and only read afterwards.
 */
namespace EvreRex.TouchList
{
    #region using

    using System;
    using System.Drawing;
    #endregion

    public class ScrollingEventArgs : EventArgs
    {
        private Point _viewOffset;

        public ScrollingEventArgs(Point aViewOffset)
        {
            _viewOffset = aViewOffset;
        }

        public Point ViewOffset
        {
            get { return _viewOffset; }
        }
    }
}
