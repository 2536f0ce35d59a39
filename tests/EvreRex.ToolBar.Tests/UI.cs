using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using EvreRex.ToolBar;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace EvreRex.ToolBar.Tests
{
    /// <summary>
    /// Drives controls as the user does: touches, swipes and keys reach the controls' own
    /// protected handlers, and painting goes through their OnPaint into a bitmap.
    /// </summary>
    internal static class UI
    {
        private static void Call(Control control, string method, object args)
        {
            control.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic, null,
                new[] { args.GetType() }, null).Invoke(control, new[] { args });
        }

        public static void Swipe(Control control, int x1, int y1, int x2, int y2)
        {
            Call(control, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, x1, y1, 0));
            Call(control, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, x2, y2, 0));
            Call(control, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, x2, y2, 0));
        }

        public static void Touch(Control control, int x, int y)
        {
            Swipe(control, x, y, x, y);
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
        /// The tab bar a TabControl shows its tabs on.
        /// </summary>
        public static ToolBar TabBar(TabControl tabs)
        {
            return tabs.Controls.OfType<ToolBar>().Single();
        }

        /// <summary>
        /// A shown form holding the control.
        /// </summary>
        public static Form Host(Control control)
        {
            Form form = new Form();
            form.ClientSize = new Size(800, 480);
            form.Controls.Add(control);
            form.Show();
            return form;
        }
    }
}
