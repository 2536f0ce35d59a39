using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Media;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using EvreRex.Common;
using InkColor = EvreRex.Common.Drawing.InkColor;

[assembly: InternalsVisibleTo("EvreRex.MessageBox.Tests")]

namespace EvreRex.MessageBox
{
    /// <summary>
    /// The box that MessageBoxModal shows: a rounded panel with a title band, the message (Text),
    /// an optional icon and a row of buttons, drawn over the screen snapshot in the theme's
    /// colours. Releasing the mouse on a button, or the auto-close timeout, confirms an index and
    /// raises the dismissed event.
    /// </summary>
    internal class MessageBoxPanel : Control
    {
        /// <summary>
        /// The default theme. Read in ThemeColors' order: OutlineColor to SurfaceColor is the title
        /// band gradient, BackgroundColor the body and ShadowColor the border; Button* is the
        /// selected button fill and Gradient* the normal one.
        /// </summary>
        internal static readonly Color OutlineColor = Color.FromArgb(74, 104, 160);
        internal static readonly Color SurfaceColor = Color.FromArgb(24, 45, 88);
        internal static readonly Color BackgroundColor = Color.FromArgb(24, 45, 88);
        internal static readonly Color ShadowColor = Color.White;
        internal static readonly Color TitleColor = Color.White;
        internal static readonly Color TextColor = Color.White;
        internal static readonly Color ButtonTextColor = Color.White;
        internal static readonly Color ButtonStart = Color.FromArgb(255, 200, 120);
        internal static readonly Color ButtonMid = Color.FromArgb(255, 160, 40);
        internal static readonly Color ButtonEnd = Color.FromArgb(230, 120, 0);
        internal static readonly Color ButtonLow = Color.FromArgb(255, 170, 60);
        internal static readonly Color GradientStart = Color.FromArgb(120, 150, 200);
        internal static readonly Color GradientMid = Color.FromArgb(70, 100, 160);
        internal static readonly Color GradientEnd = Color.FromArgb(40, 65, 120);
        internal static readonly Color GradientLow = Color.FromArgb(70, 100, 160);
        internal static string[] DefaultButtons = new string[] { "OK", "Cancel" };

        /// <summary>Space between the border, the title band, the text and the buttons.</summary>
        private const int Gap = 10;

        internal Stream resourceStream;
        internal byte[] resourceBytes;
        internal Assembly resourceAssembly;
        internal PngImage icon;
        private string[] buttons = DefaultButtons;
        private string title = string.Empty;
        private Font titleFont = new Font(FontFamily.GenericSansSerif, 10f, FontStyle.Bold);
        private Font buttonFont = new Font(FontFamily.GenericSansSerif, 8f, FontStyle.Regular);
        private bool autoSize = true;
        private int selectedIndex;
        private int timeout;
        private int pressedIndex = -1;
        private int confirmedIndex;
        private float roundness = 10f;
        private byte opacityPercent = 90;
        private StringAlignment textAlignment = StringAlignment.Center;
        private Theme theme = Theme._Default;
        private ThemeColors themeColors = GetThemeColorsFor(Theme._Default);
        private Bitmap cachedBackground;
        private EventHandler dismissed;
        private readonly Timer autoCloseTimer = new Timer();

        public MessageBoxPanel()
        {
            // Not double-buffered: under Mono, drawing the screen-sized 24-bit snapshot into the back
            // buffer leaves the whole panel black.
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            // An own font, so the text does not follow the form's. MessageBoxModal.Font replaces it
            // without disposing it, as it disposes only the clones it made itself.
            Font = new Font(FontFamily.GenericSansSerif, 10f, FontStyle.Regular);
            autoCloseTimer.Tick += (sender, e) => Confirm(selectedIndex);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                autoCloseTimer.Dispose();
                SetCachedBackground(null);
            }
            base.Dispose(disposing);
        }

        /// <summary>The palette of a theme, as a new instance. _Custom starts from the default.</summary>
        internal static ThemeColors GetThemeColorsFor(Theme aTheme)
        {
            switch (aTheme)
            {
                case Theme.Gray:
                    return new ThemeColors(Color.FromArgb(160, 160, 160), Color.FromArgb(96, 96, 96), Color.FromArgb(128, 128, 128), Color.Black, Color.White, Color.White, Color.Black,
                        new InkColor(Color.White, Color.Silver, Color.DarkGray, Color.Silver), new InkColor(Color.Gainsboro, Color.DarkGray, Color.Gray, Color.DarkGray));
                case Theme.LightBlue:
                    return new ThemeColors(Color.LightBlue, Color.CornflowerBlue, Color.FromArgb(210, 230, 245), Color.SteelBlue, Color.Black, Color.Black, Color.Black,
                        new InkColor(Color.White, Color.LightSkyBlue, Color.DeepSkyBlue, Color.LightSkyBlue), new InkColor(Color.AliceBlue, Color.LightBlue, Color.SkyBlue, Color.LightBlue));
                case Theme.DarkRed:
                    return new ThemeColors(Color.FromArgb(180, 30, 30), Color.FromArgb(100, 0, 0), Color.DarkRed, Color.Black, Color.White, Color.White, Color.White,
                        new InkColor(Color.FromArgb(255, 120, 120), Color.Red, Color.FromArgb(200, 0, 0), Color.Red), new InkColor(Color.FromArgb(200, 80, 80), Color.FromArgb(160, 20, 20), Color.FromArgb(120, 0, 0), Color.FromArgb(160, 20, 20)));
                default:
                    return new ThemeColors();
            }
        }

        /// <summary>
        /// The full manifest resource name in anAssembly that is aName or ends with "." + aName,
        /// or aName itself when none does.
        /// </summary>
        internal static string FindResourceName(Assembly anAssembly, string aName)
        {
            foreach (string name in anAssembly.GetManifestResourceNames())
            {
                if (name.Equals(aName, StringComparison.OrdinalIgnoreCase) || name.EndsWith("." + aName, StringComparison.OrdinalIgnoreCase))
                    return name;
            }
            return aName;
        }

        internal void SetButtons(string[] aButtons) { buttons = aButtons ?? new string[0]; Invalidate(); }
        internal void SetTextFont(Font aFont) { buttonFont = aFont; Invalidate(); }
        internal Font GetTextFont() { return buttonFont; }
        internal void SetTitle(string aTitle) { title = aTitle ?? string.Empty; Invalidate(); }
        internal string GetTitle() { return title; }
        internal void SetTitleFont(Font aFont) { titleFont = aFont; Invalidate(); }
        internal Font GetTitleFont() { return titleFont; }
        internal void AddDismissed(EventHandler aHandler) { dismissed += aHandler; }
        internal int GetConfirmedIndex() { return confirmedIndex; }
        internal bool GetAutoSize() { return autoSize; }
        internal void SetAutoSize(bool aValue) { autoSize = aValue; }
        internal Stream GetResourceStream() { return resourceStream; }
        internal void SetResourceStream(Stream aStream) { resourceStream = aStream; }
        internal void SetResourceBytes(byte[] aData) { resourceBytes = aData; }
        internal int GetSelectedIndex() { return selectedIndex; }
        internal void SetSelectedIndex(int anIndex) { selectedIndex = anIndex; Invalidate(); }
        internal float GetRoundness() { return roundness; }
        internal void SetRoundness(float aRadius) { roundness = aRadius; Invalidate(); }
        internal byte GetOpacityPercentValue() { return opacityPercent; }
        internal void SetOpacityPercentValue(byte aPercent) { opacityPercent = Math.Min(aPercent, (byte)100); Invalidate(); }
        /// <summary>Auto-close delay in milliseconds; 0 keeps the box open until a button is released.</summary>
        internal int GetTimeout() { return timeout; }
        internal void SetTimeout(int aMilliseconds) { timeout = aMilliseconds; }
        internal StringAlignment GetTextAlignment() { return textAlignment; }
        internal void SetTextAlignment(StringAlignment anAlignment) { textAlignment = anAlignment; Invalidate(); }
        internal Theme GetTheme() { return theme; }
        internal void SetTheme(Theme aTheme) { theme = aTheme; themeColors = GetThemeColorsFor(aTheme); Invalidate(); }
        internal ThemeColors GetThemeColors() { return themeColors; }
        internal void SetThemeColors(ThemeColors aColors) { themeColors = aColors; Invalidate(); }

        /// <summary>Takes the snapshot of the form's area (form coordinates) and disposes the last one.</summary>
        internal void SetCachedBackground(Bitmap aBitmap)
        {
            if (cachedBackground != null) cachedBackground.Dispose();
            cachedBackground = aBitmap;
        }

        /// <summary>Fits the size to the content when auto-sizing, then centres the panel in its parent.</summary>
        internal void CenterInParent()
        {
            if (autoSize) Size = GetContentSize();
            if (Parent != null) Location = new Point((Parent.ClientSize.Width - Width) / 2, (Parent.ClientSize.Height - Height) / 2);
        }

        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            // The form is maximised only when it is shown, so the box is centred again then.
            if (Parent != null) Parent.Resize += (sender, args) => CenterInParent();
        }

        /// <summary>Starts the auto-close timer and the sound each time the box is shown.</summary>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            autoCloseTimer.Stop();
            pressedIndex = -1;
            if (!Visible) return;
            if (timeout > 0)
            {
                autoCloseTimer.Interval = timeout;
                autoCloseTimer.Start();
            }
            if (resourceBytes != null) new SoundPlayer(new MemoryStream(resourceBytes)).Play();
            else if (resourceStream != null)
            {
                resourceStream.Position = 0;
                new SoundPlayer(resourceStream).Play();
            }
        }

        private void Confirm(int anIndex)
        {
            autoCloseTimer.Stop();
            confirmedIndex = anIndex;
            if (dismissed != null) dismissed(this, EventArgs.Empty);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            pressedIndex = GetButtonAt(e.Location);
            if (pressedIndex >= 0) SetSelectedIndex(pressedIndex);
        }

        /// <summary>A button is confirmed when the mouse is released on the one it was pressed on.</summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            int index = GetButtonAt(e.Location);
            if (index >= 0 && index == pressedIndex) Confirm(index);
            pressedIndex = -1;
        }

        internal int GetButtonAt(Point aPoint)
        {
            for (int i = 0; i < buttons.Length; i++)
                if (GetButtonBounds(i).Contains(aPoint)) return i;
            return -1;
        }

        private int TitleBandHeight { get { return titleFont.Height + Gap; } }
        private int ButtonRowHeight { get { return buttonFont.Height + 2 * Gap; } }

        /// <summary>
        /// The buttons share the bottom row in equal widths, with Gap between them and to the
        /// panel's sides.
        /// </summary>
        internal Rectangle GetButtonBounds(int anIndex)
        {
            int count = buttons.Length;
            int width = (Width - (count + 1) * Gap) / count;
            return new Rectangle(Gap + anIndex * (width + Gap), Height - Gap - ButtonRowHeight, width, ButtonRowHeight);
        }

        private Rectangle GetTextBounds()
        {
            int top = TitleBandHeight + Gap;
            return new Rectangle(Gap, top, Width - 2 * Gap, Height - top - 2 * Gap - ButtonRowHeight);
        }

        /// <summary>The size that holds the title, the text wrapped to 3/4 of the screen, the icon and the buttons.</summary>
        private Size GetContentSize()
        {
            int maxWidth = Screen.PrimaryScreen.WorkingArea.Width * 3 / 4;
            int iconWidth = icon != null ? icon.Size.Width + Gap : 0;
            using (Bitmap bitmap = new Bitmap(1, 1))
            using (Graphics g = Graphics.FromImage(bitmap))
            {
                Size titleSize = Size.Ceiling(g.MeasureString(title, titleFont));
                Size textSize = Size.Ceiling(g.MeasureString(Text, Font, maxWidth - 2 * Gap - iconWidth));
                int buttonWidth = 0;
                foreach (string label in buttons)
                    buttonWidth = Math.Max(buttonWidth, Size.Ceiling(g.MeasureString(label, buttonFont)).Width + 2 * Gap);
                int width = Math.Max(titleSize.Width, textSize.Width + iconWidth) + 2 * Gap;
                width = Math.Max(width, buttons.Length * (buttonWidth + Gap) + Gap);
                int textHeight = Math.Max(textSize.Height, icon != null ? icon.Size.Height : 0);
                return new Size(Math.Min(width, maxWidth), TitleBandHeight + textHeight + ButtonRowHeight + 4 * Gap);
            }
        }

        private static GraphicsPath RoundedRectangle(Rectangle aRect, float aRadius)
        {
            GraphicsPath path = new GraphicsPath();
            float d = Math.Min(2 * aRadius, Math.Min(aRect.Width, aRect.Height));
            if (d < 1)
            {
                path.AddRectangle(aRect);
                return path;
            }
            path.AddArc(aRect.X, aRect.Y, d, d, 180, 90);
            path.AddArc(aRect.Right - d, aRect.Y, d, d, 270, 90);
            path.AddArc(aRect.Right - d, aRect.Bottom - d, d, d, 0, 90);
            path.AddArc(aRect.X, aRect.Bottom - d, d, d, 90, 90);
            path.CloseFigure();
            return path;
        }

        private Color Faded(Color aColor)
        {
            return Color.FromArgb(aColor.A * opacityPercent / 100, aColor);
        }

        /// <summary>The snapshot behind the panel; without one, the parent's back colour.</summary>
        protected override void OnPaintBackground(PaintEventArgs e)
        {
            if (cachedBackground != null) e.Graphics.DrawImage(cachedBackground, -Left, -Top);
            else e.Graphics.Clear(Parent != null ? Parent.BackColor : SystemColors.Control);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            Rectangle bounds = new Rectangle(0, 0, Width - 1, Height - 1);
            using (GraphicsPath outline = RoundedRectangle(bounds, roundness))
            {
                using (SolidBrush body = new SolidBrush(Faded(themeColors.BackColor)))
                    g.FillPath(body, outline);
                Region clip = g.Clip;
                g.SetClip(outline, CombineMode.Intersect);
                Rectangle band = new Rectangle(0, 0, Width, TitleBandHeight);
                using (LinearGradientBrush brush = new LinearGradientBrush(band, Faded(themeColors.GradientFillFromColor), Faded(themeColors.GradientFillToColor), LinearGradientMode.Vertical))
                    g.FillRectangle(brush, band);
                g.Clip = clip;
                using (Pen pen = new Pen(themeColors.BorderColor))
                    g.DrawPath(pen, outline);
            }
            using (StringFormat format = new StringFormat())
            {
                format.Alignment = StringAlignment.Center;
                format.LineAlignment = StringAlignment.Center;
                using (SolidBrush brush = new SolidBrush(themeColors.TitleFontColor))
                    g.DrawString(title, titleFont, brush, new Rectangle(Gap, 0, Width - 2 * Gap, TitleBandHeight), format);
                Rectangle textBounds = GetTextBounds();
                if (icon != null)
                {
                    Size iconSize = icon.Size;
                    icon.Draw(g, new Rectangle(textBounds.X, textBounds.Y, iconSize.Width, iconSize.Height));
                    textBounds.X += iconSize.Width + Gap;
                    textBounds.Width -= iconSize.Width + Gap;
                }
                format.Alignment = textAlignment;
                format.LineAlignment = StringAlignment.Near;
                using (SolidBrush brush = new SolidBrush(themeColors.TextFontColor))
                    g.DrawString(Text, Font, brush, textBounds, format);
                format.Alignment = StringAlignment.Center;
                format.LineAlignment = StringAlignment.Center;
                for (int i = 0; i < buttons.Length; i++)
                    DrawButton(g, GetButtonBounds(i), buttons[i], i == selectedIndex ? themeColors.ButtonColorSelected : themeColors.ButtonColorNormal, format);
            }
        }

        /// <summary>A glass button: Color1 to Color2 down the upper half, Color3 to Color4 down the lower.</summary>
        private void DrawButton(Graphics g, Rectangle aBounds, string aLabel, InkColor aFill, StringFormat aFormat)
        {
            using (GraphicsPath path = RoundedRectangle(aBounds, roundness / 2))
            {
                Region clip = g.Clip;
                g.SetClip(path, CombineMode.Intersect);
                Rectangle upper = new Rectangle(aBounds.X, aBounds.Y, aBounds.Width, aBounds.Height / 2);
                Rectangle lower = new Rectangle(aBounds.X, upper.Bottom, aBounds.Width, aBounds.Bottom - upper.Bottom + 1);
                using (LinearGradientBrush brush = new LinearGradientBrush(upper, aFill.Color1, aFill.Color2, LinearGradientMode.Vertical))
                    g.FillRectangle(brush, upper);
                using (LinearGradientBrush brush = new LinearGradientBrush(lower, aFill.Color3, aFill.Color4, LinearGradientMode.Vertical))
                    g.FillRectangle(brush, lower);
                g.Clip = clip;
                using (Pen pen = new Pen(themeColors.BorderColor))
                    g.DrawPath(pen, path);
            }
            using (SolidBrush brush = new SolidBrush(themeColors.ButtonsFontColor))
                g.DrawString(aLabel, buttonFont, brush, aBounds, aFormat);
        }
    }
}
