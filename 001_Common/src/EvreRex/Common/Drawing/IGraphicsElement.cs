using System;
using System.Drawing;
using System.Windows.Forms;

namespace EvreRex.Common.Drawing
{
    /// <summary>
    /// General component interface.
    /// </summary>
    public interface IGraphicsElement
    {
        // public property of component
        Rectangle Bounds { get; set; }
        /// <summary>
        /// AnchorStyles is a flag set, so several edges can combine, e.g. Top | Right.
        /// </summary>
        AnchorStyles Anchor { get; set; }

        // public methods for events
        void Draw(Graphics graphics, Point parentOffset);

        // public event
        event EventHandler Changed;

    } // ende interface component

}
