using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace EvreRex.RoundTextBox.Tests
{
    /// <summary>
    /// Drives controls as the user does: taps and keys reach the controls' own protected
    /// handlers, and painting goes through their OnPaint into a bitmap.
    /// </summary>
    internal static class UI
    {
        private static void Call(Control control, string method, object args)
        {
            control.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic, null,
                new[] { args.GetType() }, null).Invoke(control, new[] { args });
        }

        /// <summary>
        /// A tap at x, y: mouse down, mouse up and the click that follows.
        /// </summary>
        public static void Tap(Control control, int x, int y)
        {
            Call(control, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, x, y, 0));
            Call(control, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, x, y, 0));
            Call(control, "OnClick", System.EventArgs.Empty);
        }

        /// <summary>
        /// Keys from a hardware keyboard: each character as KeyPress, as the window system sends it.
        /// </summary>
        public static void Type(Control control, string text)
        {
            foreach (char c in text)
            {
                Call(control, "OnKeyPress", new KeyPressEventArgs(c));
            }
        }

        public static void Key(Control control, Keys key)
        {
            Call(control, "OnKeyDown", new KeyEventArgs(key));
        }

        public static Bitmap Paint(Control control)
        {
            Bitmap bitmap = new Bitmap(control.Width, control.Height);
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                Call(control, "OnPaint", new PaintEventArgs(g, control.ClientRectangle));
            }
            return bitmap;
        }

        /// <summary>
        /// A shown form holding the controls.
        /// </summary>
        public static Form Host(params Control[] controls)
        {
            Form form = new Form();
            form.ClientSize = new Size(800, 480);
            form.Controls.AddRange(controls);
            form.Show();
            return form;
        }
    }
}
