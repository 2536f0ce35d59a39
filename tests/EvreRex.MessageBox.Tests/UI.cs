using System;
using System.Collections.Concurrent;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace EvreRex.MessageBox.Tests
{
    /// <summary>
    /// Runs every test on one UI thread (the shared MessageBoxModal belongs to the thread that made
    /// it), presses the box's buttons while ShowDialog runs, and paints controls into bitmaps.
    /// </summary>
    internal static class UI
    {
        private static readonly BlockingCollection<Action> work = new BlockingCollection<Action>();

        static UI()
        {
            Thread thread = new Thread(() => { foreach (Action action in work.GetConsumingEnumerable()) action(); });
            thread.IsBackground = true;
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();
        }

        public static void Run(Action test)
        {
            ExceptionDispatchInfo error = null;
            ManualResetEventSlim done = new ManualResetEventSlim();
            work.Add(() =>
            {
                try { test(); }
                catch (Exception e) { error = ExceptionDispatchInfo.Capture(e); }
                finally { done.Set(); }
            });
            Assert.True(done.Wait(TimeSpan.FromSeconds(30)), "the message box did not close");
            if (error != null) error.Throw();
        }

        private static void Call(Control control, string method, object args)
        {
            control.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic, null,
                new[] { args.GetType() }, null).Invoke(control, new[] { args });
        }

        /// <summary>Presses the mouse at one point of the control and releases it at another.</summary>
        public static void Press(Control control, Point down, Point up)
        {
            Call(control, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, down.X, down.Y, 0));
            Call(control, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, up.X, up.Y, 0));
        }

        public static void Click(Control control, Point point)
        {
            Press(control, point, point);
        }

        public static Point Centre(Rectangle r)
        {
            return new Point(r.X + r.Width / 2, r.Y + r.Height / 2);
        }

        /// <summary>
        /// Calls show, and once the box is on screen hands its panel to whileShown and releases the
        /// mouse on button index (none when index is negative). Returns what show returns.
        /// </summary>
        public static int ShowAndClick(Func<int> show, int index, Action<MessageBoxPanel> whileShown)
        {
            Exception failure = null;
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
            timer.Interval = 50;
            timer.Tick += (sender, e) =>
            {
                MessageBoxPanel panel = Application.OpenForms.OfType<MessageBoxModal>().Select(f => f.panel).FirstOrDefault(p => p.Visible);
                if (panel == null) return;
                timer.Stop();
                try { if (whileShown != null) whileShown(panel); }
                catch (Exception x) { failure = x; }
                if (index >= 0) Click(panel, Centre(panel.GetButtonBounds(index)));
            };
            timer.Start();
            int result;
            try { result = show(); }
            finally { timer.Dispose(); }
            if (failure != null) ExceptionDispatchInfo.Capture(failure).Throw();
            return result;
        }

        public static Bitmap Paint(Control control)
        {
            Bitmap bitmap = new Bitmap(control.Width, control.Height);
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                PaintEventArgs args = new PaintEventArgs(g, control.ClientRectangle);
                Call(control, "OnPaintBackground", args);
                Call(control, "OnPaint", args);
            }
            return bitmap;
        }

        public static string[] Buttons(MessageBoxPanel panel)
        {
            return (string[])typeof(MessageBoxPanel).GetField("buttons", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(panel);
        }

        /// <summary>True when the two colours differ by at most tolerance in each channel.</summary>
        public static bool Near(Color expected, Color actual, int tolerance = 3)
        {
            return Math.Abs(expected.R - actual.R) <= tolerance && Math.Abs(expected.G - actual.G) <= tolerance
                && Math.Abs(expected.B - actual.B) <= tolerance;
        }
    }
}
