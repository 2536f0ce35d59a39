using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace EvreRex.TransparentControls.Tests
{
    /// <summary>
    /// Drives controls as the user does: touches reach the controls' own protected mouse
    /// handlers, and painting goes through their OnPaint into a bitmap.
    /// </summary>
    internal static class UI
    {
        private static void Call(Control control, string method, object args)
        {
            control.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic, null,
                new[] { args.GetType() }, null).Invoke(control, new[] { args });
        }

        public static void Down(Control control, int x, int y)
        {
            Call(control, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, x, y, 0));
        }

        public static void Up(Control control, int x, int y)
        {
            Call(control, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, x, y, 0));
        }

        public static void Touch(Control control)
        {
            Down(control, control.Width / 2, control.Height / 2);
            Up(control, control.Width / 2, control.Height / 2);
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
        /// A yellow TPanel holding the control, as the program's screens hold theirs.
        /// </summary>
        public static TPanel Panel(params Control[] controls)
        {
            TPanel panel = new TPanel();
            panel.BackColor = Color.Yellow;
            panel.Size = new Size(400, 200);
            panel.Controls.AddRange(controls);
            return panel;
        }

        /// <summary>
        /// Writes a one-colour PNG into the program's folder, where controls look for the
        /// image files they name.
        /// </summary>
        public static string Png(string name, Color color)
        {
            using (Bitmap bitmap = new Bitmap(10, 10))
            {
                using (Graphics g = Graphics.FromImage(bitmap)) g.Clear(color);
                bitmap.Save(Path.Combine(EvreRex.Common.Environment.EnvironmentInformation.GetAppPath(), name), ImageFormat.Png);
            }
            return name;
        }

        public static bool Near(Color actual, Color expected)
        {
            return System.Math.Abs(actual.R - expected.R) < 40 && System.Math.Abs(actual.G - expected.G) < 40
                && System.Math.Abs(actual.B - expected.B) < 40;
        }
    }
}
