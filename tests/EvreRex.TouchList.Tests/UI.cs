using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace EvreRex.TouchList.Tests
{
    /// <summary>
    /// Drives controls as the user does: touches and keys reach the controls' own protected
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

        public static void Move(Control control, int x, int y)
        {
            Call(control, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, x, y, 0));
        }

        public static void Up(Control control, int x, int y)
        {
            Call(control, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, x, y, 0));
        }

        public static void Tap(Control control, int x, int y)
        {
            Down(control, x, y);
            Up(control, x, y);
        }

        /// <summary>
        /// Presses at y1, moves to y2 in steps a few milliseconds apart and lifts there.
        /// </summary>
        public static void Drag(Control control, int x, int y1, int y2, int steps)
        {
            Down(control, x, y1);
            for (int i = 1; i <= steps; i++)
            {
                System.Threading.Thread.Sleep(5);
                Move(control, x, y1 + (y2 - y1) * i / steps);
            }
            Up(control, x, y2);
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
        /// Runs the message loop for the given time, so work other threads post to the form runs.
        /// </summary>
        public static void Pump(int milliseconds)
        {
            DateTime end = DateTime.Now.AddMilliseconds(milliseconds);
            while (DateTime.Now < end)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(5);
            }
        }

        /// <summary>
        /// A shown form holding the control.
        /// </summary>
        public static Form Host(Control control)
        {
            Form form = new Form();
            form.ClientSize = new Size(400, 300);
            form.Controls.Add(control);
            form.Show();
            Application.DoEvents();
            return form;
        }

        /// <summary>
        /// Number of pixels in the rectangle that are clearly red.
        /// </summary>
        public static int RedPixels(Bitmap bitmap, Rectangle area)
        {
            int count = 0;
            for (int x = area.Left; x < area.Right; x++)
                for (int y = area.Top; y < area.Bottom; y++)
                {
                    Color c = bitmap.GetPixel(x, y);
                    if (c.R > 150 && c.G < 100 && c.B < 100)
                        count++;
                }
            return count;
        }
    }
}
