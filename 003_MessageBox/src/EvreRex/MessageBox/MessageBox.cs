using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Resources;
using System.IO;
using System.Reflection;
using EvreRex.MessageBox;
using EvreRex.Common;
namespace EvreRex.MessageBox {
    /// <summary>
    /// Designer component holding the dialog settings. The dialog itself is the shared static
    /// MessageBoxModal, which ShowDialog fills in from this instance each time it is called.
    /// </summary>
    public class MessageBox : Component {
        private IContainer components;
        private ResourceManager rsxManager;
        private Int32 retval;
        private Boolean autoSize;
        private StringAlignment textAlignment;
        private Int32 autoCloseDelay;
        private Font buttonFont;
        private String title;
        private String[] buttons;
        private Int32 defaultButton;
        private Byte transparencyBackGround;
        private Single filletSize;
        private Font theFont;
        private Font titleFont;
        private String text;
        private Theme theme;
        private ThemeColors themeColors;
        private Size size;
        internal String soundResxName;
        internal Stream soundStream;
        internal Byte[] soundBytes;
        internal static Assembly resourceAssembly;
        internal Bitmap designerIcon;
        internal PngImage iconImage;
        private String defaultText = StringDecoder.ResolveString(1220512802);
        private String defaultTitle = StringDecoder.ResolveString(1220512889);
        private Size defaultSize = new Size(200, 150);
        private Font defaultFont = new Font(StringDecoder.ResolveString(1220513240), 10f, FontStyle.Regular);
        private Font defaultTitleFont = new Font(StringDecoder.ResolveString(1220513240), 10f, FontStyle.Bold);
        private Font defaultFontButtons = new Font(StringDecoder.ResolveString(1220513240), 8f, FontStyle.Regular);
        /// <summary>
        /// Defaults must be set before MessageBoxModal.Init so that the component is complete
        /// before the shared dialog is prepared.
        /// </summary>
        public MessageBox()
        {
            InitializeComponent();
            SetDefaultValues();
            MessageBoxModal.Init();
        }
        public MessageBox(IContainer container) : this()
        {
            container.Add(this);
        }
        /// <summary>
        /// Percent value. 90 is stored as round(0.9 * 255) = 230.
        /// </summary>
        private static Byte defaultOpacity = 90;
        /// <summary>
        /// Fonts, icon images and the sound stream are owned by this component and disposed with
        /// it.
        /// </summary>
        protected override void Dispose(Boolean disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            if (disposing) {
                if(theFont!=null) {
                    theFont.Dispose();
                    theFont=null;
                }
                if(titleFont!=null) {
                    titleFont.Dispose();
                    titleFont=null;
                }
                if(buttonFont!=null) {
                    buttonFont.Dispose();
                    buttonFont=null;
                }
                if(iconImage!=null) {
                    iconImage.Dispose();
                    iconImage=null;
                }
                if(designerIcon!=null) {
                    designerIcon.Dispose();
                    designerIcon=null;
                }
                if(soundStream!=null) {
                    soundStream.Dispose();
                    soundStream=null;
                }
            }
            base.Dispose(disposing);
        }
        private void InitializeComponent()
        {
            components = new Container();
        }
        private void SetDefaultValues()
        {
            // Fonts are assigned only when null, so a value already present is not disposed and
            // replaced.
            Radius = 10.0f;
            Opacity = defaultOpacity;
            size = defaultSize;
            String[] array = new String[2];
            array[0] = StringDecoder.ResolveString(1220512864);
            array[1] = StringDecoder.ResolveString(1220513532);
            this.Buttons = array;
            Text = defaultText;
            Title = defaultTitle;
            if (Font == null) {
                Font = defaultFont;
            }
            if (TitleFont == null) {
                TitleFont = defaultTitleFont;
            }
            if (FontButtons == null) {
                FontButtons = defaultFontButtons;
            }
            autoSize = true;
            this.Theme = Theme._Default;
            themeColors = new ThemeColors();
            TextAlignment = StringAlignment.Center;
            SoundResx = String.Empty;
            autoCloseDelay = 0;
            rsxManager = new ResourceManager(StringDecoder.ResolveString(1220513342), Assembly.GetExecutingAssembly());
            soundResxName = String.Empty;
        }
        protected virtual Boolean IsDesignMode {
            // Anything other than Windows CE is taken to be the designer host.
            get {
                return (Environment.OSVersion.Platform != PlatformID.WinCE);
            }
        }
        /// <summary>
        /// A non-null array clears SoundResx. On Windows CE that also disposes any resource sound
        /// stream, so the byte array becomes the only sound source.
        /// </summary>
        public void LoadSoundFromByteArray(Byte[] anArray)
        {
            if (anArray != null) SoundResx = String.Empty;
            soundBytes = anArray;
        }
        public void LoadImageResxIconFromAssembly(Assembly anAssembly, String aResourceName)
        {
            if (anAssembly == null || String.IsNullOrEmpty(aResourceName)) throw new ArgumentException(rsxManager.GetString(StringDecoder.ResolveString(1220513308)));
            if (iconImage != null) iconImage.Dispose();
            iconImage = new PngImage();
            iconImage.LoadImageFromAssembly(anAssembly, aResourceName);
        }
        public void LoadImageIconFromArray(Byte[] aData)
        {
            if (aData == null) throw new ArgumentException(rsxManager.GetString(StringDecoder.ResolveString(1220513364)));
            if (iconImage != null) iconImage.Dispose();
            iconImage = new PngImage();
            iconImage.LoadImageFromArray(aData);
        }
        /// <summary>
        /// Every setting is copied into the shared dialog before it is shown. This is needed
        /// because other instances may have changed it since the last call. RecreateIfDisposed must
        /// come first so the copies reach a live dialog. The call blocks, and the chosen index is
        /// then available from ClickedButtonIndex.
        /// </summary>
        public void ShowDialog(Control Parent) {
            MessageBoxModal.RecreateIfDisposed();
            MessageBoxModal.SetPanelSize(size);
            MessageBoxModal.DefaultButton = DefaultButton;
            MessageBoxModal.Radius = filletSize;
            MessageBoxModal.Opacity = Opacity;
            MessageBoxModal.TitleFont = TitleFont;
            MessageBoxModal.FontButtons = FontButtons;
            MessageBoxModal.SetPanelAutoSize(AutoSize);
            MessageBoxModal.Font = Font;
            MessageBoxModal.SetPanelSoundStream(soundStream);
            MessageBoxModal.SetPanelSoundData(soundBytes);
            MessageBoxModal.AutoCloseDelay = AutoCloseDelay;
            MessageBoxModal.SetPanelImage(GetIconImage());
            MessageBoxModal.TextAlignment = TextAlignment;
            MessageBoxModal.Theme = this.Theme;
            MessageBoxModal.ThemeColors = this.ThemeColors;
            retval = MessageBoxModal.ShowWithButtonLabels(Parent, Text, Title, Buttons);
        }
        internal PngImage GetIconImage() {
            return iconImage;
        }
        /// <summary>
        /// Takes ownership of the new image and disposes the previous one.
        /// </summary>
        internal void SetIconImage(PngImage aValue) {
            if (iconImage != null) iconImage.Dispose();
            iconImage = aValue;
        }
        public Size Size {
            get {
                return size;
            }
            set {
                size = value;
            }
        }
        protected virtual Boolean ShouldSerializeSize()
        {
            return size != defaultSize;
        }
        public String[] Buttons {
            get {
                return buttons;
            }
            set {
                buttons = value;
            }
        }
        protected virtual void ResetButtons()
        {
            String[] array = new String[2];
            array[0] = StringDecoder.ResolveString(1220512864);
            array[1] = StringDecoder.ResolveString(1220513532);
            this.Buttons = array;
        }
        protected virtual Boolean ShouldSerializeButtons()
        {
            // Compares against MessageBoxPanel.DefaultButtons rather than the strings ResetButtons
            // uses.
            if(Buttons.Length != MessageBoxPanel.DefaultButtons.Length) {
                return true;
            }
            for(Int32 i=0; i<MessageBoxPanel.DefaultButtons.Length; i++) {
                if(!Buttons[i].Equals(MessageBoxPanel.DefaultButtons[i])) {
                    return true;
                }
            }
            return false;
        }
        public Int32 DefaultButton {
            get {
                return defaultButton;
            }
            set {
                defaultButton = value;
            }
        }
        [Obsolete("This property is obsolete. Please use Radius property instead.")]
        public Single FilletSize {
            get {
                return filletSize;
            }
            set {
                filletSize = value;
            }
        }
        /// <summary>
        /// Assigning a different font disposes the previous one, so a font passed in must not be
        /// used elsewhere afterwards.
        /// </summary>
        public Font Font {
            get {
                return theFont;
            }
            set {
                if(theFont!=value) {
                    if(theFont!=null) {
                        theFont.Dispose();
                    }
                    theFont=value;
                }
            }
        }
        protected virtual Boolean ShouldSerializeFont()
        {
            return this.Font != defaultFont;
        }
        protected virtual void ResetFont()
        {
            Font = defaultFont;
        }
        public Single Radius {
            get {
                return filletSize;
            }
            set {
                filletSize = value;
            }
        }
        protected virtual Boolean ShouldSerializeRadius()
        {
            return (Radius != 10.0f);
        }
        protected virtual void ResetRadius()
        {
            Radius = 10.0f;
        }
        public StringAlignment TextAlignment {
            get {
                return textAlignment;
            }
            set {
                textAlignment = value;
            }
        }
        protected virtual Boolean ShouldSerializeTextAlignment()
        {
            return (TextAlignment != StringAlignment.Center);
        }
        protected virtual void ResetTextAlignment()
        {
            textAlignment = StringAlignment.Center;
        }
        public String Title {
            get {
                return title;
            }
            set {
                title = value;
            }
        }
        protected virtual Boolean ShouldSerializeTitle()
        {
            return !defaultTitle.Equals(Title);
        }
        protected virtual void ResetTitle()
        {
            Title = defaultTitle;
        }
        [Obsolete("This property is obsolete. Please use Opacity property instead.")]
        public Byte Transparency {
            get {
                // The stored byte is 0..255 and is shown as a percentage. For example 230 gives
                // round(90.2) = 90.
                return (Byte) Math.Round(((Byte)transparencyBackGround/(Double)255)*100);
            }
            set {
                // Values above 100 are ignored and leave the stored value unchanged.
                if(value < 0 || value > 100)
                    return;
                transparencyBackGround = (Byte) Math.Round(((Double) value / 100)*255);
            }
        }
        public Byte Opacity {
            get {
                return (Byte) Math.Round(((Byte)transparencyBackGround/(Double)255)*100);
            }
            set {
                // Same 0..100 range and storage as Transparency. Both properties share one field.
                if(value < 0 || value > 100)
                    return;
                transparencyBackGround = (Byte) Math.Round(((Double) value / 100)*255);
            }
        }
        protected virtual void ResetOpacity()
        {
            Opacity = defaultOpacity;
        }
        public Font TitleFont {
            get {
                return titleFont;
            }
            set {
                if(titleFont!=value) {
                    if(titleFont!=null) {
                        titleFont.Dispose();
                    }
                    titleFont=value;
                }
            }
        }
        protected virtual Boolean ShouldSerializeTitleFont()
        {
            return this.TitleFont != defaultTitleFont;
        }
        protected virtual void ResetTitleFont()
        {
            this.TitleFont = defaultTitleFont;
        }
        [Obsolete("Please use the ThemeColors property to adjust colors.")]
        public Color BackColor {
            get {
                if (ThemeColors != null)
                    return ThemeColors.BackColor;
                else
                    return Color.Empty;
            }
            set {
                if(ThemeColors != null && ThemeColors.BackColor != value)
                    ThemeColors.BackColor = value;
            }
        }
        protected virtual void ResetBackColor()
        {
            this.BackColor = Color.FromArgb(24, 45, 88);
        }
        public String Text {
            get {
                return text;
            }
            set {
                text = value;
            }
        }
        protected virtual Boolean ShouldSerializeText()
        {
            return !defaultText.Equals(Text);
        }
        protected virtual void ResetText()
        {
            Text = defaultText;
        }
        public Theme Theme {
            get {
                return theme;
            }
            set {
                // Picking a theme overwrites the current colours in place with that theme's
                // colours, so custom colours are lost.
                if(theme != value) {
                    theme = value;
                    this.themeColors.CopyFrom(MessageBoxPanel.GetThemeColorsFor(theme), true);
                }
            }
        }
        protected virtual Boolean ShouldSerializeTheme()
        {
            return this.Theme != Theme._Default;
        }
        protected virtual void ResetTheme()
        {
            this.Theme = Theme._Default;
        }
        public ThemeColors ThemeColors {
            get {
                return themeColors;
            }
            set {
                themeColors = value;
            }
        }
        protected virtual Boolean ShouldSerializeThemeColors()
        {
            if(this.ThemeColors == null) {
                return false;
            }
            ThemeColors themeColors = MessageBoxPanel.GetThemeColorsFor(this.Theme);
            return this.ThemeColors != themeColors;
        }
        public String SoundResx {
            get {
                return soundResxName;
            }
            set {
                // The resource is looked up only on Windows CE. In the designer only the name is
                // kept. Setting a name drops any byte-array sound.
                if(value != soundResxName) {
                    soundResxName = value;
                    if(Environment.OSVersion.Platform == PlatformID.WinCE) {
                        if(soundBytes != null) {
                            soundBytes = null;
                        }
                        if(soundStream != null) {
                            soundStream.Dispose();
                            soundStream = null;
                        }
                        if(!String.IsNullOrEmpty(soundResxName)) {
                            // The static Assembly property, when set, overrides the caller's
                            // assembly as the place to look for sound resources.
                            if(resourceAssembly != null) {
                                soundStream = resourceAssembly.GetManifestResourceStream(MessageBoxPanel.FindResourceName(resourceAssembly, soundResxName));
                            } else {
                                soundStream = Assembly.GetCallingAssembly().GetManifestResourceStream(MessageBoxPanel.FindResourceName(Assembly.GetCallingAssembly(), soundResxName));
                            }
                        }
                    }
                }
            }
        }
        public Font FontButtons {
            get {
                return buttonFont;
            }
            set {
                // The old font is disposed even if the same instance is assigned again.
                if(buttonFont!=null) {
                    buttonFont.Dispose();
                }
                buttonFont=value;
            }
        }
        protected virtual Boolean ShouldSerializeFontButtons()
        {
            return this.FontButtons != defaultFontButtons;
        }
        protected virtual void ResetFontButtons()
        {
            this.FontButtons = defaultFontButtons;
        }
        /// <summary>
        /// Shared by all instances. It affects only SoundResx lookups made after it is set.
        /// </summary>
        public static Assembly Assembly {
            get {
                return resourceAssembly;
            }
            set {
                if(resourceAssembly!=value)
                    resourceAssembly=value;
            }
        }
        public Int32 AutoCloseDelay {
            get {
                return autoCloseDelay;
            }
            set {
                autoCloseDelay = value;
            }
        }
        public Boolean AutoSize {
            get {
                return autoSize;
            }
            set {
                autoSize = value;
            }
        }
        protected virtual void ResetAutoSize()
        {
            AutoSize = true;
        }
        public String ImageFileIcon {
            get {
                if (iconImage != null) return iconImage.ImageFromFile;
                return String.Empty;
            }
            // Any existing icon is disposed first. An empty or null value just clears the icon.
            set {
                if (iconImage != null) {
                    iconImage.Dispose();
                    iconImage = null;
                }
                if (!String.IsNullOrEmpty(value)) {
                    iconImage = new PngImage();
                    iconImage.ImageFromFile = value;
                }
            }
        }
        protected Boolean ShouldSerializeImageFileIcon()
        {
            return (iconImage != null && !String.Empty.Equals(iconImage.ImageFromFile));
        }
        public String ImageResxIcon {
            get {
                if (iconImage != null) return iconImage.ImageFromResx;
                return String.Empty;
            }
            set {
                if(iconImage != null) {
                    iconImage.Dispose();
                    iconImage = null;
                }
                if (!String.IsNullOrEmpty(value)) {
                    iconImage = new PngImage();
                    // The image is looked up in the assembly that sets this property.
                    iconImage.SetImageFromResx(Assembly.GetCallingAssembly(), value);
                }
            }
        }
        protected Boolean ShouldSerializeImageResxIcon()
        {
            return (iconImage != null && !String.Empty.Equals(iconImage.ImageFromResx));
        }
        [Obsolete("This property is ignored.")]
        public Bitmap ImageDesignerIcon {
            get {
                return designerIcon;
            }
            set {
                if(designerIcon!=null) {
                    designerIcon.Dispose();
                    designerIcon = null;
                }
                designerIcon=value;
            }
        }
        protected Boolean ShouldSerializeImageDesignerIcon()
        {
            return false;
        }
        /// <summary>
        /// Holds the result of the last ShowDialog and is 0 before any dialog has been shown.
        /// </summary>
        public Int32 ClickedButtonIndex {
            get {
                return retval;
            }
        }
    }
}
