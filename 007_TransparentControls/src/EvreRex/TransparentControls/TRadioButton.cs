using System;
using System.Drawing;
using EvreRex.Common.Drawing;

namespace EvreRex.TransparentControls
{
    /// <summary>
    /// Radio button drawn over its parent's background. The TRadioButtons with the same parent
    /// form one group: checking one, by a press or from code, clears the others. A press on a
    /// checked button leaves it checked.
    /// </summary>
    public class TRadioButton : TCheckBox
    {
        public override bool Checked
        {
            get { return base.Checked; }
            set
            {
                // The others are cleared before this one reports its change, so a
                // CheckStateChanged handler sees the group in its final state.
                if (value && Parent != null)
                {
                    foreach (System.Windows.Forms.Control control in Parent.Controls)
                    {
                        TRadioButton other = control as TRadioButton;
                        if (other != null && other != this)
                            other.Checked = false;
                    }
                }
                base.Checked = value;
            }
        }

        protected override void OnPressed()
        {
            Checked = true;
        }

        /// <summary>
        /// Draws the icon: a white circle, with a dot in ForeColor when checked.
        /// </summary>
        protected override void DrawIcon(Graphics g, DrawingHelper dh, Rectangle icon, Color color)
        {
            dh.FillEllipse(g, Color.White, icon);
            dh.DrawEllipse(g, color, icon, 1);
            if (Checked)
            {
                Rectangle dot = icon;
                dot.Inflate(-icon.Width / 4, -icon.Height / 4);
                dh.FillEllipse(g, color, dot);
            }
        }
    }
}
