using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Layout;
using System.ComponentModel;
using EvreRex.Common;
using EvreRex.Common.Layout;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// Hidden from the designer toolbox. The page forwards most of its tab appearance (title,
    /// images, fonts, colours, margins) to an internal Tool, and paints only its own background.
    /// </summary>
    [System.ComponentModel.DesignTimeVisible(false)]
    public class TabPage : DoubleBufferingControl, INotifyPropertyChanged
    {
        /// <summary>
        /// Owned by the page: replacing it or disposing the page disposes the held bitmap.
        /// </summary>
        private Bitmap m_backgroundImage = null;
        private bool m_stretchBackground;
        private Tool m_pTool;
        private bool disposed = false;

        #region Constructors

        /// <summary>
        /// Defaults set here must agree with the ShouldSerialize methods below: stretched
        /// background, Arial 8 regular for both title fonts, and opacity 70.
        /// </summary>
        public TabPage()
            : base()
        {
            m_stretchBackground = true;
            m_pTool = new Tool();
            m_pTool.Font = new Font("Arial", 8, FontStyle.Regular);
            m_pTool.FontSelected = new Font("Arial", 8, FontStyle.Regular);
            this.disposed = false;
            // Must stay 70 to match ShouldSerializeBackgroundOpacityPercent, or the designer
            // writes out a value that equals the default.
            this.BackgroundOpacityPercent = 70;
        }
        #endregion

        #region Private static fields

        /// <summary>
        /// Default for the obsolete ForeColor; equal in value to DEFAULT_TITLE_COLOR_UNSELECTED,
        /// used by TitleColor.
        /// </summary>
        private static Color DEFAULT_TITLE_COLOR = Color.White;
        private static Color DEFAULT_TITLE_COLOR_SELECTED = Color.Black;

        #endregion

        #region Public properties

        private static Color DEFAULT_TITLE_COLOR_UNSELECTED = Color.White;
        #region BackColor
        /// <summary>
        /// Gets or sets the background color
        /// </summary>
        public override Color BackColor
        {
            get { return base.BackColor; }
            set
            {
                // Skips the background redraw when the colour is unchanged.
                if (base.BackColor != value)
                {
                    base.BackColor = value;
                    this.RedrawBackground();
                }
            }
        }
        #endregion
        #region Tool

        /// <summary>
        /// Every appearance property below reads and writes through this object, so assigning null
        /// here makes those accessors throw.
        /// </summary>
        internal Tool Tool
        {
            get { return m_pTool; }
            set { m_pTool = value; }
        }
        #endregion

        #region Enabled

        /// <summary>
        /// Hides Control.Enabled and only flags the tab's Tool; it does not change whether the
        /// page's child controls accept input.
        /// </summary>
        public bool Enabled
        {
            get { return m_pTool.Enabled; }
            set { m_pTool.Enabled = value; }
        }
        #endregion

        #region ImageIndex

        public int ImageIndex
        {
            get { return m_pTool.ImageIndex; }
            set { m_pTool.ImageIndex = value; }
        }

        /// <summary>
        /// Resets the 'ImageIndex' property to its default value. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ShouldSerializeImageIndex"/>
        protected virtual void ResetImageIndex()
        {
            ImageIndex = 0;
        }
        /// <summary>
        /// Determines whether the 'ImageIndex' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetImageIndex"/>
        protected virtual bool ShouldSerializeImageIndex()
        {
            return this.ImageIndex != 0;
        }
        #endregion

        #region ImageSelectedIndex

        public int ImageSelectedIndex
        {
            get { return m_pTool.ImageSelectedIndex; }
            set { m_pTool.ImageSelectedIndex = value; }
        }

        /// <summary>
        /// Resets the 'ImageSelectedIndex' property to its default value. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ShouldSerializeImageSelectedIndex"/>
        protected virtual void ResetImageSelectedIndex()
        {
            ImageSelectedIndex = 0;
        }
        /// <summary>
        /// Determines whether the 'ImageSelectedIndex' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetImageSelectedIndex"/>
        protected virtual bool ShouldSerializeImageSelectedIndex()
        {
            return this.ImageSelectedIndex != 0;
        }
        #endregion


        /// <summary>
        /// Determines whether the 'BackgroundOpacityPercent' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected override bool ShouldSerializeBackgroundOpacityPercent()
        {
            return this.BackgroundOpacityPercent != 70;
        }


        #region StretchImage

        public bool StretchImage
        {
            get { return m_pTool.StretchImage; }
            set { m_pTool.StretchImage = value; }
        }

        /// <summary>
        /// Resets the 'StretchImage' property to its default value. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ShouldSerializeStretchImage"/>
        protected virtual void ResetStretchImage()
        {
            StretchImage = true;
        }
        /// <summary>
        /// Determines whether the 'StretchImage' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetStretchImage"/>
        protected virtual bool ShouldSerializeStretchImage()
        {
            return !this.StretchImage;
        }
        #endregion

        #region TitleMargins

        /// <summary>
        /// Sets or gets the left, top, right and bottom margins of the text.
        /// </summary>
        public Margins TitleMargins
        {
            get { return m_pTool.TextMargins; }
            set { m_pTool.TextMargins = value; }
        }

        /// <summary>
        /// Determines whether the 'TitleMargins' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetTitleMargins"/>
        protected virtual bool ShouldSerializeTitleMargins()
        {
            // Three on every side is taken as the default; any other value is written by the
            // designer.
            return !(this.TitleMargins.Left == 3 &&
                this.TitleMargins.Right == 3 &&
                this.TitleMargins.Top == 3 &&
                this.TitleMargins.Bottom == 3);
        }

        /// <summary>
        /// Resets the 'TitleMargins' property to its default value. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ShouldSerializeTitleMargins"/>
        protected virtual void ResetTitleMargins()
        {
            m_pTool.ResetTextMargins();
        }
        #endregion

        #region Title

        /// <summary>
        /// Kept for older callers; it shares its storage with Title, so setting it also raises the
        /// Title change notice.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Always)]
        [Obsolete("This property is obsolete. Use Title property instead.")]
        public override string Text
        {
            get { return this.Title; }
            set { this.Title = value; }
        }

        /// <summary>
        /// Sets or gets title of the TabPage
        /// </summary>
        public string Title
        {
            get { return m_pTool.Text; }
            set
            {
                // Only a real change raises the notice, so assigning the same text twice raises it
                // once.
                if (m_pTool.Text != value)
                {
                    m_pTool.Text = value;
                    this.OnPropertyChanged(new PropertyChangedEventArgs("Title"));
                }
            }
        }

        /// <summary>
        /// Determines whether the 'Title' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected virtual bool ShouldSerializeTitle()
        {
            // A null title is not equal to string.Empty, so it also counts as non-default here.
            return this.Title != string.Empty;
        }
        #endregion

        #region ImageAlignment

        /// <summary>
        /// Gets or sets the location from which to align or position the image
        /// </summary>
        public Alignment ImageAlignment
        {
            get { return m_pTool.ImageAlignment; }
            set { m_pTool.ImageAlignment = value; }
        }

        /// <summary>
        /// Determines whether the 'ImageAlignment' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected virtual bool ShouldSerializeImageAlignment()
        {
            return this.ImageAlignment != Alignment.CenterLeft;
        }
        #endregion

        #region ImageMargins

        /// <summary>
        /// Sets or gets the left, top, right and bottom margins of the image.
        /// </summary>
        public Margins ImageMargins
        {
            get
            {
                // Creates a Tool lazily if one is missing, although every other accessor assumes
                // one already exists.
                if (m_pTool == null)
                {
                    m_pTool = new Tool();
                }
                return m_pTool.ImageMargins;
            }
            set
            {
                // Assigning margins while no Tool exists is ignored.
                if (m_pTool != null)
                {
                    m_pTool.ImageMargins = value;
                }
            }
        }

        /// <summary>
        /// Determines whether the 'ImageMargins' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetImageMargins"/>
        protected virtual bool ShouldSerializeImageMargins()
        {
            return !(this.ImageMargins.Left == 3 &&
                this.ImageMargins.Right == 3 &&
                this.ImageMargins.Top == 3 &&
                this.ImageMargins.Bottom == 3);
        }

        /// <summary>
        /// Resets the 'ImageMargins' property to its default value. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ShouldSerializeImageMargins"/>
        protected virtual void ResetImageMargins()
        {
            m_pTool.ResetImageMargins();
        }
        #endregion

        #region TitleAlignment

        /// <summary>
        /// Gets or sets the location from which to align or position the title text
        /// </summary>
        public Alignment TitleAlignment
        {
            get { return m_pTool.TextAlignment; }
            set { m_pTool.TextAlignment = value; }
        }

        /// <summary>
        /// Determines whether the 'TitleAlignment' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected virtual bool ShouldSerializeTitleAlignment()
        {
            return this.TitleAlignment != Alignment.CenterCenter;
        }
        #endregion

        #region Font

        /// <summary>
        /// Kept for older callers; it is the same storage as TitleFont.
        /// </summary>
        [Obsolete("Font property is obsolete. Use TitleFont property instead.")]
        public override Font Font
        {
            get { return m_pTool.Font; }
            set { m_pTool.Font = value; }
        }

        /// <summary>
        /// Determines whether the 'Font' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetFont"/>
        protected virtual bool ShouldSerializeFont()
        {
            // The default is Arial, size 8, regular, matching the constructor.
            return !(this.Font.Name == "Arial" && this.Font.Size == 8 && this.Font.Style == FontStyle.Regular);
        }

        public Font TitleFont
        {
            get { return m_pTool.Font; }
            set { m_pTool.Font = value; }
        }

        /// <summary>
        /// Determines whether the 'TitleFont' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetFont"/>
        protected virtual bool ShouldSerializeTitleFont()
        {
            // Font and TitleFont share one value, so both follow the same rule.
            return this.ShouldSerializeFont();
        }

        public Font TitleFontSelected
        {
            get { return m_pTool.FontSelected; }
            set { m_pTool.FontSelected = value; }
        }

        /// <summary>
        /// Determines whether the 'TitleFontSelected' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected virtual bool ShouldSerializeTitleFontSelected()
        {
            return !(this.TitleFontSelected.Name == "Arial" && this.TitleFontSelected.Size == 8 && this.TitleFontSelected.Style == FontStyle.Regular);
        }
        #endregion

        #region ForeColor

        /// <summary>
        /// Kept for older callers: setting it sets TitleColor. Reading it gives the page's own
        /// colour, not the title's: controls on the page that set no ForeColor read it, and draw
        /// in their default colour as on the device.
        /// </summary>
        [Obsolete("This property is obsolete. Use TitleColor instead.")]
        public override Color ForeColor
        {
            get { return base.ForeColor; }
            set { m_pTool.ForeColor = value; }
        }

        /// <summary>
        /// Determines whether the 'ForeColor' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetForeColor"/>
        protected virtual bool ShouldSerializeForeColor()
        {
            return this.TitleColor != DEFAULT_TITLE_COLOR;
        }
        #region TitleColor

        public Color TitleColor
        {
            get { return m_pTool.ForeColor; }
            set { m_pTool.ForeColor = value; }
        }

        /// <summary>
        /// Determines whether the 'TitleColor' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected virtual bool ShouldSerializeTitleColor()
        {
            return this.TitleColor != DEFAULT_TITLE_COLOR_UNSELECTED;
        }
        #endregion
        #region TitleColorSelected

        public Color TitleColorSelected
        {
            get { return m_pTool.ForeColorSelected; }
            set { m_pTool.ForeColorSelected = value; }
        }

        /// <summary>
        /// Determines whether the 'TitleColorSelected' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected virtual bool ShouldSerializeTitleColorSelected()
        {
            return this.TitleColorSelected != DEFAULT_TITLE_COLOR_SELECTED;
        }
        #endregion
        #endregion

        #region StretchBackground

        /// <summary>
        /// Changing it repaints the background and raises a change notice, but only when the value
        /// really changes.
        /// </summary>
        public bool StretchBackground
        {
            get { return m_stretchBackground; }
            set
            {
                if (m_stretchBackground != value)
                {
                    m_stretchBackground = value;
                    this.RedrawBackground();
                    this.OnPropertyChanged(new PropertyChangedEventArgs("StretchBackground"));
                }
            }
        }

        /// <summary>
        /// Resets the 'StretchBackground' property to its default value. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ShouldSerializeStretchBackground"/>
        protected virtual void ResetStretchBackground()
        {
            StretchBackground = true;
        }
        /// <summary>
        /// Determines whether the 'StretchBackground' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetStretchBackground"/>
        protected virtual bool ShouldSerializeStretchBackground()
        {
            return !this.StretchBackground;
        }
        #endregion

        #region DoubleBuffering


        /// <summary>
        /// Setting it has no effect and reading it always returns true; it is never serialized.
        /// </summary>
        [Obsolete("This property is no longer used. DoubleBuffering is turned on by default.")]
        public bool EnableDoubleBuffering
        {
            get { return true; }
            set { }
        }

        /// <summary>
        /// Determines whether the 'EnableDoubleBuffering' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        protected virtual bool ShouldSerializeEnableDoubleBuffering()
        {
            return false;
        }
        #endregion

        #region BackgroundImage

        public Bitmap BackgroundImage
        {
            get
            {
                return this.m_backgroundImage;
            }
            set
            {
                // The previous bitmap is disposed before replacement, so callers must not keep
                // using it. Assigning the same instance again keeps it without disposing it.
                if (this.m_backgroundImage != null && this.m_backgroundImage != value)
                {
                    this.m_backgroundImage.Dispose();
                }
                this.m_backgroundImage = value;
                // Runs on every assignment, even when the value is unchanged.
                this.RedrawBackground();
                this.OnPropertyChanged(new PropertyChangedEventArgs("BackgroundImage"));
            }
        }

        /// <summary>
        /// Resets the 'BackgroundImage' property to its default value. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ShouldSerializeBackgroundImage"/>
        protected virtual void ResetBackgroundImage()
        {
            BackgroundImage = null;
        }
        /// <summary>
        /// Determines whether the 'BackgroundImage' property should be serialized
        /// by the the designer. 
        /// </summary>
        /// <remarks>
        /// This method is used by the visual designers at design time. It should not be called by user code.
        /// </remarks>
        /// <seealso cref="ResetBackgroundImage"/>
        protected virtual bool ShouldSerializeBackgroundImage()
        {
            return this.BackgroundImage != null;
        }
        #endregion

        #region OffscreenImage

        [Obsolete("This property is obsolete. Use GetMyBackground method instead and provide a Graphics object which should be used to paint the background image on.")]
        public Bitmap OffscreenImage
        {
            // Returns the base class's buffer, whose contents and lifetime are managed by the
            // base.
            get { return this.m_BmpControlBitmap; }
        }
        #endregion

        #endregion

        #region INotifyPropertyChanged Members

        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, e);
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Public way to force the cached background to be rebuilt.
        /// </summary>
        public virtual void RefreshBackground()
        {
            base.RedrawBackground();
        }
        #region Draw

        /// <summary>
        /// Left empty: the page draws nothing in the foreground, and child controls paint
        /// themselves.
        /// </summary>
        protected override void Draw(Graphics gxOff)
        {

        }
        #endregion

        #region DrawBackground

        /// <summary>
        /// Priority: the page's own image, then the shared TabControl default image, otherwise a
        /// plain BackColor fill.
        /// </summary>
        protected override void DrawBackGround(Graphics gxBack)
        {
            gxBack.Clear(this.BackColor);
            Bitmap pBitmap = this.m_backgroundImage != null ? m_backgroundImage : TabControl.StaticBackgroundBmp != null ? TabControl.StaticBackgroundBmp : null;
            if (pBitmap != null)
            {
                Rectangle pSource = new Rectangle(0, 0, pBitmap.Width, pBitmap.Height);
                if (this.m_stretchBackground)
                {
                    // Stretched mode scales the whole image to the client area. Example: a 100x50
                    // image on a 200x100 page is drawn at twice its size.
                    gxBack.DrawImage(pBitmap, this.ClientRectangle, pSource, GraphicsUnit.Pixel);
                }
                else
                {
                    // Unstretched mode draws at 1:1 from the top-left corner; an image larger than
                    // the page is clipped, and a smaller one leaves the BackColor showing.
                    gxBack.DrawImage(pBitmap, pSource, pSource, GraphicsUnit.Pixel);
                }
            }

        }
        #endregion
        #region Dispose

        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
            // Guards against repeated Dispose calls. The shared default image is never disposed
            // here, because the page does not own it.
            if (!this.disposed)
            {
                if (disposing)
                {
                    if (this.m_backgroundImage != null)
                    {
                        this.m_backgroundImage.Dispose();
                        this.m_backgroundImage = null;
                    }
                }
                this.disposed = true;
            }
        }
        #endregion
        #endregion
        /// <summary>
        /// Holds the original anchors only between ChangeAnchors and RestoreAnchors.
        /// </summary>
        private Dictionary<Control, AnchorStyles> m_OldAnchors = new Dictionary<Control, AnchorStyles>();

        /// <summary>
        /// Pins every child to the top-left so that resizing during layout does not move or stretch
        /// the children. Calls must be paired with RestoreAnchors: a second call without a restore
        /// in between throws, because Add rejects duplicate keys.
        /// </summary>
        internal void ChangeAnchors()
        {
            foreach (Control control in this.Controls)
            {
                this.m_OldAnchors.Add(control, control.Anchor);
                control.Anchor = AnchorStyles.Left | AnchorStyles.Top;
            }
        }
        internal void RestoreAnchors()
        {
            foreach (Control control in this.Controls)
            {
                // Children added after ChangeAnchors have no saved entry and keep their current
                // anchor.
                if (this.m_OldAnchors.ContainsKey(control))
                {
                    control.Anchor = this.m_OldAnchors[control];
                }
            }
            // Entries for children removed in the meantime are dropped as well.
            this.m_OldAnchors.Clear();
        }
    }
}
