using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

using EvreRex.Common;
using EvreRex.Common.Drawing;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// A double-buffered toolbar: DrawBackGround paints the gradient and border, and Draw paints
    /// the tools of ActivePage. Page p shows tools from p * ToolsPerPage up to the next page's
    /// first index.
    /// </summary>
    public class ToolBar : Common.DoubleBufferingControl
    {
        private DrawingHelper _drawingHelper = null;

        private Point _startPoint;
        private PngImageCollection _images;
        private ToolCollection _tools;

        private static Color g_GradColor1 = Color.FromArgb(149, 149, 149);
        private static Color g_GradColor2 = Color.FromArgb(90, 90, 90);
        private static Color g_GradColor3 = Color.FromArgb(72, 72, 72);
        private static Color g_GradColor4 = Color.FromArgb(36, 36, 36);

        private int _radius;
        private int _activePage;
        private int _selectedToolIndex;
        private int _toolsPerPage;
        private bool _autoScaleImages = true;
        /// <summary>
        /// This is the slide offset in pixels along the layout axis; it is nonzero only while
        /// SlideNext or SlidePrevious runs.
        /// </summary>
        private int _deltaPage = 0;
        private Orientation _orientation;
        private bool _disposed = false;
        private bool _upMouse = false;
        private bool _continuousScroll = false;
        private bool _displayCursor = true;
        private bool _useGradientBackground = true;

        private Color _borderColor = System.Drawing.Color.White;
        private Color _borderColorFocusedDefault = System.Drawing.Color.White;
        private Color _separatorColorDefault = System.Drawing.Color.Black;
        private Color _borderColor2;
        private Color _borderColorFocused;
        private GradientFillDirection _gradFillDirection;

        private Color _tmpSeparatorColor = System.Drawing.Color.Black;
        private bool _tmpShowSeparators = true;

        private int _minMouseMove = 50;

        /// <summary>
        /// Holds -1 whenever no pressed preview is shown.
        /// </summary>
        int _pressedButtonIndex = -1;
        /// <summary>
        /// Set by arrow keys, and cleared by Enter, Escape and focus loss. The highlight cursor is
        /// drawn only while it is set.
        /// </summary>
        bool _keyFocused = false;
        private bool _showCursorOnFirstTouch = false;

        /// <summary>
        /// Global option whether a managed gradient implementation should be used.
        /// </summary>
        public static bool UseManagedGradient = false;

        /// <summary>
        /// Creates the tool bar with default settings.
        /// </summary>
        public ToolBar()
        {
            // Settings objects and collections are created before any property setter runs. The
            // setters below request redraws, and painting reads Tools, Cursor and KeyNavigation.
            _cursor = new CursorSettings();
            _cursor.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(OnRedrawCollectionItem);
            _tools = new ToolCollection();
            _tools.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(OnRedrawCollectionItem);
            _tools.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(Tools_PropertyChanged);
            _images = new PngImageCollection();
            _images.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(OnRedrawCollectionItem);

            _keyNavigation = new KeyNavigationSettings(this);
            _keyNavigation.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(OnKeyNavigationSettingsChange);
            _keyNavigation.HighlightingCursor.SetDefaultValues(Color.LightSteelBlue,
                new InkColor(Color.White, Color.Empty, Color.Empty, Color.Gray), Color.Transparent, 5,
                new Common.Layout.Margins(5, 5, 5, 5), false);
            _keyNavigation.HighlightingCursor.ResetCursorSettings();

            _background = new InkColor();
            _background.SetDefaultValues(g_GradColor1, g_GradColor2, g_GradColor3, g_GradColor4);
            _background.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(GradientInkColorChanged);
            _backgroundFocused = new InkColor();
            _backgroundFocused.SetDefaultValues(g_GradColor1, g_GradColor2, g_GradColor3, g_GradColor4);
            _backgroundFocused.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(GradientInkColorChanged);

            _radius = 0;
            ContinuousScroll = false;
            // Margins.ScaleFactor is static, so this value, taken from this control's DPI, is
            // shared by every user of Margins. Swipe thresholds, slide steps and separators all
            // read it.
            Common.Layout.Margins.ScaleFactor = GetDPIScaleFactor();
            DisplayCursor = true;
            _minMouseMove = 50;
            ShowToolsSeparators = true;
            ToolsSeparatorColor = _separatorColorDefault;
            // The field starts at 0, so this assignment passes the change check and sets a valid
            // divisor for the page math.
            ToolsPerPage = 4;
            // The field starts at 0, so -1 differs and is stored, leaving no tool selected.
            SelectedToolIndex = -1;
            ActivePage = 0;
            _disposed = false;
            UseGradientBackground = true;
            BorderColor = _borderColor;
            BorderColorFocused = _borderColorFocusedDefault;
            this.Width = 150;
            this.Height = 40;
            BackgroundFillDirection = GradientFillDirection.TopToBottom;
            // Orientation's setter chooses the fill direction, replacing the
            // BackgroundFillDirection set just before.
            Orientation = Orientation.Horizontal;
            _drawingHelper = new DrawingHelper();
            _showCursorOnFirstTouch = false;
            _autoScaleImages = true;
            _isOnMove = false;
        }

        /// <summary>
        /// Gets / sets the minimum mouse move for cursor to move the next page. 
        /// </summary>
        public int MinMouseMove
        {
            get { return _minMouseMove; }
            set
            {
                // Values below 10 are stored as 10. The default of 50 appears in the constructor,
                // ResetMinMouseMove and ShouldSerializeMinMouseMove, and all three must agree.
                if (value < 10) _minMouseMove = 10;
                else _minMouseMove = value;
            }
        }

        /// <summary>
        /// Reset the MinMouseMove property to default value. 
        /// </summary>
        protected virtual void ResetMinMouseMove()
        {
            this.MinMouseMove = 50;
        }

        /// <summary>
        /// Tells if the MinMouseMove property should be serialized. 
        /// </summary>
        /// <returns>True if MinMouseMove isn't default value.</returns>
        protected virtual bool ShouldSerializeMinMouseMove()
        {
            return !(MinMouseMove == 50);
        }

		/// <summary>
		/// Gets key navigation settings object.
		/// </summary>
		public KeyNavigationSettings KeyNavigation
		{
			get { return _keyNavigation; }
		}
		private KeyNavigationSettings _keyNavigation;

		/// <summary>
		/// Reset key navigation setting to default.
		/// </summary>
        protected virtual void ResetKeyNavigation()
        {
            KeyNavigation.ResetToDefault();
        }

		/// <summary>
		/// Returns Cursor object which is used to display tool bar cursor, which is displayed above selected item.
		/// </summary>
        public CursorSettings Cursor
        {
            get { return _cursor; }
        }
        private CursorSettings _cursor;

        /// <summary>
        /// Resets the Cursor property to default values
        /// </summary>
        protected virtual void ResetCursor()
        {
            Cursor.ResetCursorSettings();
        }

        /// <summary>
        /// Tells if the Cursor property should be serialized. 
        /// </summary>
        /// <returns>Always true.</returns>
        protected virtual bool ShouldSerializeCursor()
        {
            return true;
        }

        /// <summary>
        /// Sets / gets if ToolBar should display thin line between tools.
        /// </summary>
        public bool ShowToolsSeparators
        {
            get { return _tmpShowSeparators; }
            set
            {
                _tmpShowSeparators = value;
                RedrawForeground();
            }
        }

        /// <summary>
        /// Resets the ShowToolsSeparators property to default value.
        /// </summary>
        protected virtual void ResetShowToolsSeparators()
        {
            this.ShowToolsSeparators = true;
        }

        /// <summary>
        /// Tells if the ShowToolsSeparators property should be serialized. 
        /// </summary>
        /// <returns>True if ShowToolsSeparators isn't default value.</returns>
        protected virtual bool ShouldSerializeShowToolsSeparators()
        {
            return !(this.ShowToolsSeparators);
        }

        /// <summary>
        /// Tools separators color, if ShowToolSeparators option to true.
        /// By default Black color is seted.
        /// </summary>
        public Color ToolsSeparatorColor
        {
            get { return _tmpSeparatorColor; }
            set
            {
                if (_tmpSeparatorColor != value)
                {
                    _tmpSeparatorColor = value;
                    RedrawForeground();
                }
            }
        }

        /// <summary>
        /// Reset the ToolsSeparatorColor property to default value. 
        /// </summary>
        protected virtual void ResetToolsSeparatorColor()
        {
            this.ToolsSeparatorColor = g_blackColor;
        }

        /// <summary>
        /// Tells if the ToolsSeparatorColor property should be serialized. 
        /// </summary>
        /// <returns>True if separator color isn't default value.</returns>
        protected virtual bool ShouldSerializeToolsSeparatorColor()
        {
            return !(this.ToolsSeparatorColor == g_blackColor);
        }

        /// <summary>
        /// Gets or sets index page for display.
        /// </summary>
        public int ActivePage
        {
            get { return _activePage; }
            set
            {
                if (_activePage != value)
                {
                    _activePage = value;
                    RedrawForeground();
                }
            }
        }

        /// <summary>
        /// Resets the ActivePage property to default value (0).
        /// </summary>
        protected virtual void ResetActivePage()
        {
            ActivePage = 0;
        }

        /// <summary>
        /// Tells if the ActivePage property should be serialized. 
        /// </summary>
        /// <returns>True if ActivePage isn't default value.</returns>
        protected virtual bool ShouldSerializeActivePage()
        {
            return !(ActivePage == 0);
        }

        /// <summary>
        /// Gets or sets if images should be auto scale or not.
        /// </summary>
        public bool AutoScaleImages
        {
            get { return _autoScaleImages; }
            set
            {
                if (_autoScaleImages != value)
                {
                    _autoScaleImages = value;
                    this.RedrawForeground();
                }
            }
        }

        /// <summary>
        /// Reset the AutoScaleImages to true.
        /// </summary>
        protected virtual void ResetAutoScaleImages()
        {
            this.AutoScaleImages = true;
        }

        /// <summary>
        /// Tells if AutoScaleImages property should be serialized. 
        /// </summary>
        /// <returns>True if AutoScaleImages property is false.</returns>
        protected virtual bool ShouldSerializeAutoScaleImages()
        {
            return !(this.AutoScaleImages);
        }

        /// <summary>
        /// Gets or sets if a gradient background shold be used. When set to false, standard BackColor is used for background.
        /// </summary>
        public bool UseGradientBackground
        {
            get { return _useGradientBackground; }
            set
            {
                _useGradientBackground = value;
                this.RedrawBackground();
            }
        }

        /// <summary>
        /// Resets the UseGradientBackground property to default falue
        /// </summary>
        protected virtual void ResetUseGradientBackground()
        {
            this.UseGradientBackground = true;
        }

        /// <summary>
        /// Tells if the UseGradientBackground property should be serialized. 
        /// </summary>
        /// <returns>True if UseGradientBackground isn't default value.</returns>
        protected virtual bool ShouldSerializeUseGradientBackground()
        {
            return !(this.UseGradientBackground);
        }

        /// <summary>
        /// Gets or sets if cursor graphics should be displayed.
        /// </summary>
        public bool DisplayCursor
        {
            get { return _displayCursor; }
            set
            {
                _displayCursor = value;
                RedrawForeground();
            }
        }

        /// <summary>
        /// Resets the DisplayCursor property to true
        /// </summary>
        protected virtual void ResetDisplayCursor()
        {
            this.DisplayCursor = true;
        }

        /// <summary>
        /// Tells if the DisplayCursor property should be serialized. 
        /// </summary>
        /// <returns>True if DisplayCursor isn't default value.</returns>
        protected virtual bool ShouldSerializeDisplayCursor()
        {
            return !(this.DisplayCursor);
        }

        /// <summary>
        /// Gets ToolCollection object which contains tools.
        /// </summary>
        public ToolCollection Tools
        {
            get { return _tools; }
        }

        /// <summary>
        /// Clear the tool collection.
        /// </summary>
        protected virtual void ResetTools()
        {
            this.Tools.Clear();
        }

        /// <summary>
        /// Gets or sets BackColor property value.
        /// </summary>
        public override Color BackColor
        {
            get { return base.BackColor; }
            set
            {
                if (base.BackColor != value)
                {
                    base.BackColor = value;
                    this.RedrawBackground();
                }
            }
        }

        /// <summary>
        /// Gets or sets border color.
        /// </summary>
        public Color BorderColor
        {
            // _borderColor keeps the white default used by reset and serialization; the current
            // value lives in _borderColor2.
            get { return _borderColor2; }
            set
            {
                _borderColor2 = value;
                this.RedrawBackground();
            }
        }

        /// <summary>
        /// Resets the BorderColor property to default (white color)
        /// </summary>
        protected virtual void ResetBorderColor()
        {
            this.BorderColor = _borderColor;
        }

        /// <summary>
        /// Tells if the BorderColor property should be serialized. 
        /// </summary>
        /// <returns>True if BorderColor isn't default value.</returns>
        protected virtual bool ShouldSerializeBorderColor()
        {
            return (this.BorderColor != this._borderColor);
        }

        /// <summary>
        /// Gets InkColor object which is used to fill background gradient.
        /// </summary>
        public InkColor GradientBackground
        {
            get { return _background; }
        }
        private InkColor _background;

        /// <summary>
        /// Resets the GradientBackgroundcolor object to default values.
        /// </summary>
        protected virtual void ResetGradientBackground()
        {
            this.GradientBackground.Color1 = ToolBar.g_GradColor1;
            this.GradientBackground.Color2 = ToolBar.g_GradColor2;
            this.GradientBackground.Color3 = ToolBar.g_GradColor3;
            this.GradientBackground.Color4 = ToolBar.g_GradColor4;
        }

        /// <summary>
        /// Gets or sets if the gradient should be horizontalin vertical.
        /// </summary>
        public GradientFillDirection BackgroundFillDirection
        {
            get { return _gradFillDirection; }
            set
            {
                _gradFillDirection = value;
                this.RedrawBackground();
            }
        }

        /// <summary>
        /// Resets the BackgroundFillDirection property to default value.
        /// </summary>
        protected virtual void ResetBackgroundFillDirection()
        {
            this.BackgroundFillDirection = GradientFillDirection.TopToBottom;
        }

        /// <summary>
        /// Tells if the BackgroundFillDirection property should be serialized. 
        /// </summary>
        /// <returns>True if BackgroundFillDirection isn't default value.</returns>
        protected virtual bool ShouldSerializeBackgroundFillDirection()
        {
            return !(this.BackgroundFillDirection == GradientFillDirection.TopToBottom);
        }

        /// <summary>
        /// Get or set the index of selected tool in Tools.
        /// </summary>
        public int SelectedToolIndex
        {
            get { return _selectedToolIndex; }
            set
            {
                // No change should be made
                if (value == _selectedToolIndex || (value > -1 && (Tools == null || Tools.Count - 1 < value || Tools[value].Enabled == false)))
                    return;

                // Only two kinds of value get here: the index of an existing, enabled tool, or a
                // negative value, which the range check does not inspect. The change event is
                // raised after the redraw is requested.
                _selectedToolIndex = value;
                this.RedrawForeground();
                OnSelectedToolIndexChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Resets the SelectedToolIndex property to default value (-1).
        /// </summary>
        protected virtual void ResetSelectedToolIndex()
        {
            SelectedToolIndex = -1;
        }

        /// <summary>
        /// Tells if the SelectedToolIndex property should be serialized. 
        /// </summary>
        /// <returns>True if SelectedToolIndex isn't default value.</returns>
        protected virtual bool ShouldSerializeSelectedToolIndex()
        {
            return !(SelectedToolIndex == -1);
        }

        /// <summary>
        /// Get or set orientation (default is Horizontal).
        /// </summary>
        public Orientation Orientation
        {
            get { return _orientation; }
            set
            {
                // The gradient always runs across the bar: horizontal bars fill vertically and
                // vertical bars fill horizontally. Any BackgroundFillDirection set earlier is
                // replaced, so set it after Orientation to keep a different one.
                _orientation = value;

                // Set drawing mode based on orientation.
                if (_orientation == Orientation.Horizontal)
                    BackgroundFillDirection = GradientFillDirection.TopToBottom;
                else
                    BackgroundFillDirection = GradientFillDirection.LeftToRight;

                this.RedrawBackground();
            }
        }

        /// <summary>
        /// Resets the Orientation property to default value (horizontal).
        /// </summary>
        protected virtual void ResetOrientation()
        {
            this.Orientation = Orientation.Horizontal;
        }

        /// <summary>
        /// Tells if the Orientation property should be serialized. 
        /// </summary>
        /// <returns>True if Orientation isn't default value.</returns>
        protected virtual bool ShouldSerializeOrientation()
        {
            return !(this.Orientation == Orientation.Horizontal);
        }

        /// <summary>
        /// Gets or sets number of tools per page.
        /// </summary>
        public int ToolsPerPage
        {
            get { return _toolsPerPage; }
            set
            {
                if (_toolsPerPage != value)
                {
                    // Values below 1 become 1, so the divisions by ToolsPerPage in layout, hit
                    // testing and page math never divide by zero.
                    if (value < 1) _toolsPerPage = 1;
                    else _toolsPerPage = value;
                    RedrawForeground();
                }
            }
        }

        /// <summary>
        /// Resets the ToolsPerPage property to default value (4).
        /// </summary>
        protected virtual void ResetToolsPerPage()
        {
            ToolsPerPage = 4;
        }

        /// <summary>
        /// Tells if the ToolsPerPage property should be serialized. 
        /// </summary>
        /// <returns>True if ToolsPerPage isn't default value.</returns>
        protected virtual bool ShouldSerializeToolsPerPage()
        {
            return !(ToolsPerPage == 4);
        }

        /// <summary>
        /// Gets or sets border color (used only when component has focus).
        /// </summary>
        public Color BorderColorFocused
        {
            get { return _borderColorFocused; }
            set
            {
                // No redraw is requested here. The new color shows on the next background repaint,
                // for example on a focus change.
                _borderColorFocused = value;
            }
        }

        /// <summary>
        /// Resets the BorderColorFocused property to default (white color)
        /// </summary>
        protected virtual void ResetBorderColorFocused()
        {
            this.BorderColorFocused = _borderColorFocusedDefault;
        }

        /// <summary>
        /// Tells if the BorderColorFocused property should be serialized. 
        /// </summary>
        /// <returns>True if BorderColorFocused isn't default value.</returns>
        protected virtual bool ShouldSerializeBorderColorFocused()
        {
            return (this.BorderColorFocused != this._borderColorFocusedDefault);
        }

        /// <summary>
        /// Gets InkColor object which is used to fill background gradient when the control has focus.
        /// </summary>
        public InkColor GradientBackgroundFocused
        {
            get { return _backgroundFocused; }
        }
        private InkColor _backgroundFocused;

        /// <summary>
        /// Resets the GradientBackgroundcolor object to default values.
        /// </summary>
        protected virtual void ResetGradientBackgroundFocused()
        {
            this.GradientBackgroundFocused.Color1 = ToolBar.g_GradColor1;
            this.GradientBackgroundFocused.Color2 = ToolBar.g_GradColor2;
            this.GradientBackgroundFocused.Color3 = ToolBar.g_GradColor3;
            this.GradientBackgroundFocused.Color4 = ToolBar.g_GradColor4;
        }

        /// <summary>
        /// Get images collection object.
        /// </summary>
        public PngImageCollection Images
        {
            get { return _images; }
        }

        private static Color g_blackColor = System.Drawing.Color.Black;

        /// <summary>
        /// Reset the Images property to emptyness.
        /// </summary>
        protected virtual void ResetImages()
        {
            this.Images.Clear();
        }

        /// <summary>
        /// Gets or sets ToolBar border and tools radius.
        /// </summary>
        public int Radius
        {
            get { return _radius; }
            set
            {
                if (_radius != value)
                {
                    _radius = value;
                    this.RedrawBackground();
                }
            }
        }

        /// <summary>
        /// Resets the Radius property to default (0)
        /// </summary>
        protected virtual void ResetRadius()
        {
            this.Radius = 0;
        }

        /// <summary>
        /// Tells if the Radius property should be serialized. 
        /// </summary>
        /// <returns>True if Radius isn't default value.</returns>
        protected virtual bool ShouldSerializeRadius()
        {
            return !(this.Radius == 0);
        }

        /// <summary>
        /// Tells if toolBar should scroll if no tool is available. First tool is display if you scroll to the
        /// last tool, last tool is displayed if you scroll to the first tool (cyclic).
        /// </summary>
        public bool ContinuousScroll
        {
            get { return _continuousScroll; }
            set
            {
                if (_continuousScroll != value)
                {
                    // This flag is read by painting and by the page clamp in Draw; setting it
                    // requests no redraw.
                    _continuousScroll = value;
                }
            }
        }

        /// <summary>
        /// Resets the ContinuousScroll property to default value
        /// </summary>
        protected virtual void ResetContinuousScroll()
        {
            ContinuousScroll = false;
        }

        /// <summary>
        /// Tells if the ContinuousScroll property should be serialized. 
        /// </summary>
        /// <returns>True if ContinuousScroll isn't default value.</returns>
        protected virtual bool ShouldSerializeContinuousScroll()
        {
            return ContinuousScroll;
        }

        /// <summary>
        /// Gets or sets whether tool should display select cursor if let mouse/stylus when clicked.
        /// </summary>
        public bool ShowCursorOnFirstTouch
        {
            get { return _showCursorOnFirstTouch; }
            set
            {
                if (_showCursorOnFirstTouch != value)
                {
                    _showCursorOnFirstTouch = value;
                }
            }
        }

        /// <summary>
        /// Resets the ShowCursorOnFirstTouch property to default value
        /// </summary>
        protected virtual void ResetShowCursorOnFirstTouch()
        {
            ShowCursorOnFirstTouch = false;
        }

        /// <summary>
        /// Tells if the ShowCursorOnFirstTouch property should be serialized. 
        /// </summary>
        /// <returns>True if ShowCursorOnFirstTouch isn't default value.</returns>
        protected virtual bool ShouldSerializeShowCursorOnFirstTouch()
        {
            return ShowCursorOnFirstTouch;
        }

        private bool _isOnMove;

        /// <summary>
        /// Event is fired when SelectedToolIndex changes. 
        /// </summary>
        public event EventHandler SelectedToolIndexChanged;

        /// <summary>
        /// Event is fired when selected tools is pressed again (double clicked).
        /// </summary>
        public event EventHandler SelectedToolPressedAgain;

        /// <summary>
        /// Method responds to keystroke. Process Key navigation events.
        /// </summary>
        /// <param name="e">Key event parameters.</param>
        protected override void OnKeyDown(System.Windows.Forms.KeyEventArgs e)
        {
            base.OnKeyDown(e);

            if (KeyNavigation.KeyNavigation)
            {
                // The first key after focus starts from the selected tool. Arrow keys move only
                // the highlight. Enter commits it through SelectedToolIndex, which rejects
                // disabled or missing tools, and Escape returns the highlight to the selection.
                if (KeyNavigation.HighlightedToolIndex == -1)
                    KeyNavigation.HighlightedToolIndex = SelectedToolIndex;

                // Only the arrow pair along the orientation axis moves the highlight; the other
                // pair is ignored.
                if ((Orientation == Orientation.Horizontal && e.KeyCode == System.Windows.Forms.Keys.Right)
                    || (Orientation == Orientation.Vertical && e.KeyCode == System.Windows.Forms.Keys.Down))
                {
                    _keyFocused = true;
                    KeyNavigation.HighlightedToolIndex++;
                }
                else if ((Orientation == Orientation.Horizontal && e.KeyCode == System.Windows.Forms.Keys.Left)
                       || (Orientation == Orientation.Vertical && e.KeyCode == System.Windows.Forms.Keys.Up))
                {
                    _keyFocused = true;
                    KeyNavigation.HighlightedToolIndex--;
                }
                else if (e.KeyCode == System.Windows.Forms.Keys.Enter)
                {
                    _keyFocused = false;
                    SelectedToolIndex = KeyNavigation.HighlightedToolIndex;
                }
                else if (e.KeyCode == System.Windows.Forms.Keys.Escape)
                {
                    _keyFocused = false;
                    KeyNavigation.HighlightedToolIndex = SelectedToolIndex;
                    RedrawForeground();
                    } 
            }
        }

        /// <summary>
        /// Raises SelectedToolIndexChanged event.
        /// </summary>
        /// <param name="e">EventArgs object</param>
        protected virtual void OnSelectedToolIndexChanged(EventArgs e)
        {
            if (this.SelectedToolIndexChanged != null)
                this.SelectedToolIndexChanged(this, e);
        }

        /// <summary>
        /// Raises SelectedToolPressedAgain event. 
        /// </summary>
        /// <param name="e">EventArgs object.</param>
        protected virtual void OnSelectedToolPressedAgain(EventArgs e)
        {
            if (this.SelectedToolPressedAgain != null)
                this.SelectedToolPressedAgain(this, e);
        }

        /// <summary>
        /// Process focus change event and displays according highlight.
        /// </summary>
        /// <param name="e"></param>
        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (KeyNavigation != null)
            {
                KeyNavigation.HighlightedToolIndex = SelectedToolIndex;
            }
            // The background and border have focused variants, so a focus change repaints the
            // background.
            RedrawBackground();
        }

        /// <summary>
        /// Process focus change event and displa according highlight.
        /// </summary>
        /// <param name="e"></param>
        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
            if (KeyNavigation != null)
            {
                _keyFocused = false;
                // Losing focus drops the highlight and key focus, so the next paint shows only the
                // selection.
                KeyNavigation.HighlightedToolIndex = -1;
            }
            RedrawBackground();
        }

        /// <summary>
        /// Stores the mouse press position and shows the pressed tool if required.
        /// </summary>
        /// <param name="e">Mouse event arguments.</param>
        protected override void OnMouseDown(System.Windows.Forms.MouseEventArgs e)
        {
            base.OnMouseDown(e);
            _startPoint = new Point(e.X, e.Y);
            _upMouse = true;
            if (ShowCursorOnFirstTouch)
            {
                // With ShowCursorOnFirstTouch, the touched tool is drawn with the selection cursor
                // until release, or until the drag grows too large.
                _pressedButtonIndex = FindButtonByVirtualPoint(new Point(e.X, e.Y));
                if (_pressedButtonIndex > -1)
                {
                    DirtyForeground = true;
                    this.Refresh();
                    }
                }
            if (KeyNavigation.KeyNavigation)
            {
                // Focus is taken only with key navigation on, and gaining focus also switches to
                // the focused background and border.
                this.Focus();
                }
            }

        /// <summary>
        /// Process mouse move over control and if the move is greater than standard allowed move
        /// if dissalows button press.
        /// </summary>
        /// <param name="e"></param>
        protected override void OnMouseMove(System.Windows.Forms.MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!_upMouse)
                return;

            if (ShowCursorOnFirstTouch)
            {
                int maxMove = 30;
                if (_pressedButtonIndex != -1)
                {
                    // Moving more than 30 pixels on either axis from the press point cancels the
                    // pressed preview, so a swipe does not leave a tool shown as pressed. This
                    // limit is in raw pixels and is not DPI-scaled.
                    if (Math.Abs(_startPoint.Y - e.Y) > maxMove || Math.Abs(_startPoint.X - e.X) > maxMove)
                    {
                        _pressedButtonIndex = -1;
                        DirtyForeground = true;
                        this.Refresh();
                        }
                        }
                        }
                        }

        /// <summary>
        /// Mouse event proccess. Does PageDown/PageUp of tool bar or selects the clicked tool.
        /// </summary>
        /// <param name="e">Mouse event arguments.</param>
        protected override void OnMouseUp(System.Windows.Forms.MouseEventArgs e)
        {
            base.OnMouseUp(e);
            bool redraword = false;
            // Any pending pressed preview is cleared on every release. The repaint at the end
            // follows unless a slide already repainted.
            if (_pressedButtonIndex != -1)
            {
                _pressedButtonIndex = -1;
                redraword = true;
                }
            int tmp;
            if (Orientation == Orientation.Horizontal)
                tmp = (int)((_startPoint.X - e.X) / Common.Layout.Margins.ScaleFactor.Width);
            else
                tmp = (int)((_startPoint.Y - e.Y) / Common.Layout.Margins.ScaleFactor.Height);
            int index;
            // _upMouse is set only by OnMouseDown, so a release without a press in this control
            // neither slides nor selects.
            if (_upMouse)
            {

                // tmp is the drag along the orientation axis, measured as start minus end, so a
                // positive value means the finger moved left or up and the next page is shown.
                // With a scale factor of 1 and MinMouseMove at 50, a release more than 50 pixels
                // from the press slides a page, and a shorter one counts as a tap.
                if (Math.Abs(tmp) > MinMouseMove)
                {
                    int dim;
                    if (Orientation == Orientation.Horizontal)
                        dim = this.Width;
                    else
                        dim = this.Height;

                    if (tmp > 0)
                        SlideNext(10, dim);
                    else
                        SlidePrevious(10, dim);

                    // The slide repainted every frame and ActivePage's setter requests a redraw,
                    // so clearing the pressed preview needs no extra refresh.
                    redraword = false;

                }
                else
                {
                    index = FindButtonByVirtualPoint(new Point(e.X, e.Y));
                    if (index != -1)
                    {
                        // Tapping the tool that is already selected raises
                        // SelectedToolPressedAgain and leaves the selection as it is.
                        // SelectedToolIndexChanged is not raised.
                        if (SelectedToolIndex == index)
                        {
                            OnSelectedToolPressedAgain(EventArgs.Empty);

                        }
                        else
                        {
                            _isOnMove = true; // Set to not to call update in selection changes if you will KeyNavigation
                            if (KeyNavigation.KeyNavigation)
                            KeyNavigation.HighlightedToolIndex = index;
                            _isOnMove = false;
                            // The setter ignores the tap when the tool is disabled.
                            SelectedToolIndex = index;
                        }
                }
            }
            
                // Clearing the flag makes later moves and releases without a new press do nothing.
                _upMouse = false;
            }

            if (redraword)
            {
                DirtyForeground = true;
                this.Refresh();
                }
        }

        /// <summary>
        /// Search for button by virtual point.
        /// </summary>
        /// <param name="p">Virtual point (X, Y).</param>
        /// <returns>Tool index if found, -1 otherwise.</returns>
        private int FindButtonByVirtualPoint(Point p)
        {
            // Maps a point to a tool on the active page using equal slots of Width or Height
            // divided by ToolsPerPage. Example: width 150 at 4 per page gives 37-pixel slots, and
            // x = 120 falls in slot 3, which on page 1 is tool 7. Returns -1 when that tool does
            // not exist.
            int width, index;
            if (Orientation == Orientation.Horizontal)
            {
                width = this.Width / ToolsPerPage;

                index = p.X / width;
            }
            else
            {
                width = this.Height / ToolsPerPage;

                index = p.Y / width;
            }

            if (index + ActivePage * ToolsPerPage >= Tools.Count)
                return -1;

            return index + ActivePage * ToolsPerPage;
        }

        /// <summary>
        /// Draws background gradient.
        /// </summary>
        /// <param name="e">Graphics object</param>
        private void DrawBackground(Graphics e, InkColor bgColor)
        {
            // With a visible border and rounded corners, the fill is one pixel smaller so that it
            // stays inside the border line.
            int shift = 0;
            if (this.Focused)
            {
                if (BorderColorFocused != Color.Transparent && BorderColorFocused != Color.Empty && Radius > 0)
                    shift = 1;
            }
            else
            {
                if (BorderColor != Color.Transparent && BorderColor != Color.Empty && Radius > 0)
                    shift = 1;
            }

            // The fill is drawn without smoothing; DrawBackGround switches smoothing again before
            // drawing the border.
            _drawingHelper.SetSmoothingMode(EvreRex.Common.Drawing.SmoothingMode.SmoothingModeNone);

            // Only the corners away from the docked edge are rounded. A Bottom dock rounds the
            // upper corners, Top the lower ones, Right the left ones and Left the right ones. Fill
            // is a plain rectangle with radius 0.
            switch (this.Dock)
            {
                case System.Windows.Forms.DockStyle.None:
                    _drawingHelper.FillRoundedRect(e, new Rectangle(0, 0, this.Width - shift, this.Height - shift), this.Radius,
                        bgColor, Color.Transparent, 1F, this.BackgroundFillDirection);
                    break;

                case System.Windows.Forms.DockStyle.Fill:
                    _drawingHelper.FillRoundedRect(e, new Rectangle(0, 0, this.Width, this.Height), 0,
                bgColor, Color.Transparent, 1F, this.BackgroundFillDirection);
                    break;

                case System.Windows.Forms.DockStyle.Bottom:
                    _drawingHelper.FillRoundedRectangleUpper(e, new Rectangle(0, 0, this.Width - shift, this.Height), this.Radius,
                bgColor, Color.Transparent, 1F, this.BackgroundFillDirection);
                    break;

                case System.Windows.Forms.DockStyle.Top:
                    _drawingHelper.FillRoundedRectangleLower(e, new Rectangle(0, 0, this.Width - shift, this.Height - shift), this.Radius,
                bgColor, Color.Transparent, 1F, this.BackgroundFillDirection);
                    break;

                case System.Windows.Forms.DockStyle.Right:
                    _drawingHelper.FillRoundedRectangleLeft(e, new Rectangle(0, 0, this.Width, this.Height), this.Radius,
                bgColor, Color.Transparent, 1F, this.BackgroundFillDirection);
                    break;

                case System.Windows.Forms.DockStyle.Left:
                    _drawingHelper.FillRoundedRectangleRight(e, new Rectangle(0, 0, this.Width - shift, this.Height - shift), this.Radius,
                bgColor, Color.Transparent, 1F, this.BackgroundFillDirection);
                    break;
            }

            return;
        }

        /// <summary>
        /// Draws border.
        /// </summary>
        /// <param name="e">Graphics object.</param>
		private void DrawBorder(Graphics e, Color borderColor, int radius)
		{
			// The pen width is one logical pixel in device pixels. Truncation gives 1 at 96 DPI
			// and 2 at 192 DPI.
			int width = (int)(GetDPIScaleFactor().Height * 1.0);

			switch (this.Dock)
			{
				case System.Windows.Forms.DockStyle.None:
                    // Insetting by half the pen width keeps the centered stroke inside the
                    // control. Example: a width of 2 gives an inset of 1 and a rectangle 2 pixels
                    // smaller.
                    _drawingHelper.DrawRoundedRect(e, new Rectangle(width / 2, width / 2, this.Width - width, this.Height - width),
						this.Radius, borderColor, (float)width);
					break;

				// A control docked to fill gets no border.
				case System.Windows.Forms.DockStyle.Fill:
					break;

				// The radius is limited to half the height so that both corners fit on that side.
				case System.Windows.Forms.DockStyle.Bottom:
                    _drawingHelper.DrawLines(e,
                        RoundedRectangleUpper(new Rectangle((int)Math.Floor(width / 2D), (int)Math.Floor(width / 2D),
                                this.Width - width, this.Height - width), this.Dock,
                                (radius * 2 > this.Height ? this.Height / 2 : radius)), borderColor, width);
					break;

				case System.Windows.Forms.DockStyle.Top:
                    _drawingHelper.DrawLines(e,
                        RoundedRectangleUpper(new Rectangle((int)Math.Floor(width / 2D), 0,
                        this.Width - (int)Math.Ceiling(width / 2F), this.Height - (int)Math.Ceiling(width / 2F)), this.Dock,
                        (radius * 2 > this.Height ? this.Height / 2 : radius)), borderColor, width);
					break;

				// For side docks, the radius is limited to half the width instead.
				case System.Windows.Forms.DockStyle.Right:
                    _drawingHelper.DrawLines(e,
                        RoundedRectangleUpper(new Rectangle((int)Math.Floor(width / 2D), (int)Math.Floor(width / 2D),
                        this.Width, this.Height - width), this.Dock,
                        (radius * 2 > this.Width ? this.Width / 2 : radius)), borderColor, width);
					break;

				case System.Windows.Forms.DockStyle.Left:
                    _drawingHelper.DrawLines(e,
                        RoundedRectangleUpper(new Rectangle(0, (int)Math.Floor(width / 2D), this.Width - width,
                        this.Height - width), this.Dock,
                        (radius * 2 > this.Width ? this.Width / 2 : radius)), borderColor, width);
					break;
			}
		}

		/// <summary>
		/// Get points representation of rounded rectangle.
		/// </summary>
		/// <param name="Rect">Rectangle.</param>
		/// <param name="Radius">Radius.</param>
		/// <returns>An array of points with selected dock style.</returns>
		private Point[] RoundedRectangleUpper(Rectangle Rect, DockStyle Dock, int Radius)
		{
			// Builds an open polyline along the three free sides. The side on the docked edge is
			// left out, so no line runs along the parent's edge. Fill and None return null;
			// DrawBorder handles those cases without calling this.
			List<Point> LinePoints = new List<Point>();
			int Corners = Radius;

			int CirclePointX, CirclePointY;

			switch (this.Dock)
			{
				case System.Windows.Forms.DockStyle.Bottom: // Line separator for upper border
					if (Corners > 0)
					{
						#region Top left
						LinePoints.Add(new Point(Rect.Left, Rect.Bottom));
						LinePoints.Add(new Point(Rect.Left, Rect.Top + Corners));
						for (int j = -Corners; j <= 0; j++)
						{
							CirclePointX = Rect.X + j + Corners;
							// Each corner is plotted one point per pixel column from y = r -
							// sqrt(r² - j²). Example with radius 3: j = -3, -2, -1, 0 gives points
							// (X, Y+3), (X+1, Y+1), (X+2, Y) and (X+3, Y).
							CirclePointY = Rect.Y + Corners - (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));

							LinePoints.Add(new Point(CirclePointX, CirclePointY));
							}
						#endregion
						}

					LinePoints.Add(new Point(Rect.Left + Corners, Rect.Top));
					LinePoints.Add(new Point(Rect.Right - Corners, Rect.Top));

					if (Corners > 0)
					{
						#region Top right
						for (int j = 0; j <= Corners; j++)
						{
							CirclePointX = Rect.Right - Corners + j;
							CirclePointY = Rect.Y + Corners - (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));

							LinePoints.Add(new Point(CirclePointX, CirclePointY));
						}

						LinePoints.Add(new Point(Rect.Right, Rect.Top + Corners));
						LinePoints.Add(new Point(Rect.Right, Rect.Bottom));
						#endregion
						}
					break;

				case System.Windows.Forms.DockStyle.Top: // Line separator for bottom border
					if (Corners > 0)
					{
						#region Bottom left
						LinePoints.Add(new Point(Rect.Left, Rect.Top));
						LinePoints.Add(new Point(Rect.Left, Rect.Bottom - Corners));

						for (int j = -Corners; j <= 0; j++)
						{
							CirclePointX = Rect.X + j + Corners;
							CirclePointY = Rect.Bottom - Corners + (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));
							LinePoints.Add(new Point(CirclePointX, CirclePointY));
							}
						#endregion
						}

					LinePoints.Add(new Point(Rect.Left + Corners, Rect.Bottom));
					LinePoints.Add(new Point(Rect.Right - Corners, Rect.Bottom));

					if (Corners > 0)
					{
						#region Bottom right
						for (int j = 0; j <= Corners; j++)
						{
							CirclePointX = Rect.Right - Corners + j;
							CirclePointY = Rect.Bottom - Corners + (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));

							LinePoints.Add(new Point(CirclePointX, CirclePointY));
						}

						LinePoints.Add(new Point(Rect.Right, Rect.Bottom - Corners));
						LinePoints.Add(new Point(Rect.Right, Rect.Top));
						#endregion
						}
					break;

				case System.Windows.Forms.DockStyle.Left: // Line separator for right border
					if (Corners > 0)
					{
						#region Top right
						LinePoints.Add(new Point(Rect.Left, Rect.Top));
						LinePoints.Add(new Point(Rect.Right - Corners, Rect.Top));

						for (int j = 0; j <= Corners; j++)
						{
							CirclePointX = Rect.Right - Corners + j;
							CirclePointY = Rect.Y + Corners - (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));
							LinePoints.Add(new Point(CirclePointX, CirclePointY));
							}
						#endregion
						}

					// The right edge is pushed out by half a scaled pixel using integer division:
					// 1 at a scale of 2, and 0 at a scale of 1.
					LinePoints.Add(new Point(Rect.Right + (int)(1F * Common.Layout.Margins.ScaleFactor.Height) / 2,
						Rect.Top + Corners));
					LinePoints.Add(new Point(Rect.Right + (int)(1F * Common.Layout.Margins.ScaleFactor.Height) / 2,
						Rect.Bottom - Corners));

					if (Corners > 0)
					{
						#region Bottom right
						// This walks from j = Corners down to 0, so the points continue from the
						// right edge toward the bottom.
						for (int j = Corners; j >= 0; j--)
						{
							CirclePointX = Rect.Right - Corners + j;
							CirclePointY = Rect.Bottom - Corners + (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));

							LinePoints.Add(new Point(CirclePointX, CirclePointY));
						}

						LinePoints.Add(new Point(Rect.Right - Corners, Rect.Bottom));
						LinePoints.Add(new Point(Rect.Left, Rect.Bottom));
						#endregion
						}
					break;

				case System.Windows.Forms.DockStyle.Right: // Line separator for left border
					if (Corners > 0)
					{
						#region Top left
						LinePoints.Add(new Point(Rect.Right, Rect.Top));
						LinePoints.Add(new Point(Rect.Left + Corners, Rect.Top));

						for (int j = 0; j >= -Corners; j--)
						{
							CirclePointX = Rect.X + j + Corners;
							CirclePointY = Rect.Y + Corners - (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));
							LinePoints.Add(new Point(CirclePointX, CirclePointY));
							}
						#endregion
						}

					LinePoints.Add(new Point(Rect.Left, Rect.Top + Corners));
					LinePoints.Add(new Point(Rect.Left, Rect.Bottom - Corners));

					if (Corners > 0)
					{
						#region Bottom left
						for (int j = -Corners; j <= 0; j++)
						{
							CirclePointX = Rect.X + j + Corners;
							CirclePointY = Rect.Bottom - Corners + (int)Math.Round(Math.Sqrt(Corners * Corners - j * j));

							LinePoints.Add(new Point(CirclePointX, CirclePointY));
						}
						LinePoints.Add(new Point(Rect.Left + Corners, Rect.Bottom));

						LinePoints.Add(new Point(Rect.Right, Rect.Bottom));
						#endregion
						}
					break;

				default:
					return null;
				}
			return LinePoints.ToArray();
			}

		/// <summary>
		/// Gets border widtth.
		/// </summary>
		/// <param name="b">Border instance.</param>
		/// <returns></returns>
		private float GetBorderWidth(Border b)
		{
			SizeF dpiImageDimensions = GetDPIScaleFactor();

			// Top and bottom borders scale with vertical DPI, left and right with horizontal DPI;
			// any other value gives 0.
			if (b == Border.Top || b == Border.Bottom)
				return 1.0F * dpiImageDimensions.Height;
			else if (b == Border.Left || b == Border.Right)
				return 1.0F * dpiImageDimensions.Width;

			return 0;
			}

        /// <summary>
        /// Gets width and height scale factor depending on DPI. For VGA resulution return Height scale factor as 2.
        /// </summary>
        /// <returns></returns>
        private SizeF GetDPIScaleFactor()
        {
            // 96 DPI is scale 1; for example, 192 DPI gives 2.0 on that axis.
            return new SizeF(this.CurrentAutoScaleDimensions.Width / 96, this.CurrentAutoScaleDimensions.Height / 96);
			}

		/// <summary>
		/// Validates selected tool.
		/// </summary>
		private void ValidateSelectedTool()
		{
			// Keeps the selection inside the collection after it changes. An empty collection
			// clears it to -1. An index past the end moves to the last tool, subject to the
			// setter's enabled check.
			if (Tools == null || Tools.Count < 1)
			{
				this.SelectedToolIndex = -1;
				return;
			}
			if (this.SelectedToolIndex >= this.Tools.Count)
				this.SelectedToolIndex = this.Tools.Count - 1;
			}

		/// <summary>
		/// Process tool collection changes.
		/// </summary>
		/// <param name="Source"></param>
		/// <param name="e"></param>
		private void Tools_PropertyChanged(object Source, System.ComponentModel.PropertyChangedEventArgs e)
		{
			if (e.PropertyName.Equals("Tools"))
				ValidateSelectedTool();
			}

		/// <summary>
		/// Redraws foreground on collection changes.
		/// </summary>
		/// <param name="Source"></param>
		/// <param name="args"></param>
		private void OnRedrawCollectionItem(object Source, EventArgs args)
		{
			this.RedrawForeground();
			}

		/// <summary>
		/// Redraws on KeyNavigation settings changes.
		/// </summary>
		/// <param name="Source"></param>
		/// <param name="e"></param>
		private void OnKeyNavigationSettingsChange(object Source, System.ComponentModel.PropertyChangedEventArgs e)
		{
			// The redraw is skipped while OnMouseUp updates the highlight, because the selection
			// change right after it requests its own redraw.
			if(!_isOnMove)
			    RedrawForeground();
			}

		/// <summary>
		/// Redraws on gradient collection items changes.
		/// </summary>
		/// <param name="Source"></param>
		/// <param name="e"></param>
		private void GradientInkColorChanged(object Source, EventArgs e)
		{
			this.RedrawBackground();
			}

		/// <summary>
		/// Draws the tools stacked from top to bottom.
		/// </summary>
		/// <param name="g">Graphics object.</param>
		/// <param name="delta">Delta value to draw at given position.</param>
		private void DrawHorizontal(Graphics g, int delta)
		{
			int width, index, last_index_delta, length;
            Rectangle rect = new Rectangle();

            int borderWidth = (int)Math.Round(GetBorderWidth(Border.Top));

            // This is the length along which tools are laid out. A Top or Bottom dock loses one
            // radius, Fill loses none, and any other dock loses a radius at each end. The border
            // width is always subtracted.
            if (this.Dock == DockStyle.Top || this.Dock == DockStyle.Bottom)
                length = this.Height - borderWidth - this.Radius;
            else
                if (this.Dock == DockStyle.Fill)
                    length = this.Height - borderWidth;
                else
                    length = this.Height - borderWidth - 2 * this.Radius;

            // Each tool gets length / ToolsPerPage pixels, and the remainder is handed out one
            // pixel each to the first tools. Example: length 150 at 4 per page gives 37 each with
            // 2 left over, so the tools are 38, 38, 37 and 37 pixels.
            width = length / ToolsPerPage;
            last_index_delta = length % ToolsPerPage;

            index = ActivePage * ToolsPerPage;

            bool bSmallDpi = (System.Environment.OSVersion.Platform != PlatformID.WinCE &&
                ((Parent.Width == 480 && Parent.Height == 588) || (Parent.Width == 640 && Parent.Height == 428)));

            // A new Drawing is built on every paint, and it rescales the image collection for the
            // current DPI and AutoScaleImages.
            Drawing drawingHelper = new Drawing(GetDPIScaleFactor(), AutoScaleImages, bSmallDpi);
            drawingHelper.ScaleImageCollection(Images);

            // topIter is the start of the next slot. The slide offset moves it back, and outside
            // Fill the first slot starts one radius in.
            int topIter = -delta;
            if (this.Dock != DockStyle.Fill)
                topIter += this.Radius; // For margin in top.

            // While sliding back, drawing starts before the page so that the preceding tools slide
            // into view. Integer division truncates toward zero. With width 37 and delta -40,
            // delta / width is -1, so the start moves back two tools. topIter becomes 40 - 74 =
            // -34, which puts the page's first tool at offset 40.
            if (delta < 0)
            {
                index = index + delta / width - 1;
                topIter = -delta + width * (delta / width - 1);
                }

            rect.Width = this.Width - borderWidth;

            int i = index;
            // The loop runs past the end of the page on purpose. While _deltaPage shifts the
            // content, tools of the next page fill the space that opens up. Slots with no tool
            // draw nothing unless ContinuousScroll wraps them.
            while (topIter < length)
            {
                rect.X = 0;
                rect.Y = topIter;

                if (last_index_delta > 0)
                {
                    rect.Height = width + 1;
                    topIter = topIter + width + 1;
                    }
                else
                {
                    rect.Height = width;
                    topIter += width;
                    }

                #region Paint item
                last_index_delta--;

                if (i < Tools.Count && i >= 0)
                {
                    // Drawing priority is: the pressed-tool preview, then the selected tool with
                    // its cursor, then the keyboard highlight, then the plain image. The highlight
                    // replaces the image only while _keyFocused is set, that is, after an arrow
                    // key and before Enter, Escape or focus loss.
                    if (ShowCursorOnFirstTouch && _pressedButtonIndex > -1 && _pressedButtonIndex == i)
                    {
                        DrawCursorAndPressedImage(g, rect, drawingHelper, i);
                        }
                    else
                        if (i == SelectedToolIndex)
                        {
                            // The selection cursor is drawn first, so the highlight cursor and the
                            // image paint over it.
                            if (DisplayCursor)
                            drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, Cursor, this.BackgroundFillDirection);

                            if (KeyNavigation.KeyNavigation && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                            {
                                drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex, Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                                }
                            else
                                drawingHelper.DrawPngImage(g, rect, Tools[i].ImageSelectedIndex, Tools[i].FontSelected, Tools[i].ForeColorSelected, Tools[i]);
                            }
                            else
                            {
                                if (KeyNavigation.KeyNavigation && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                                {
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                    drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex, Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                                    }
                                else
                                    drawingHelper.DrawPngImage(g, rect, this.Tools[i].ImageIndex, this.Tools[i].Font, this.Tools[i].ForeColor, this.Tools[i]);
                                }
                }

                else if (ContinuousScroll)
                {
                    int maxTools;

                    // maxTools is the tool count rounded up to whole pages, so wrapping keeps page
                    // boundaries. Example: 6 tools at 4 per page give 8. Index -1 maps to 7, an
                    // empty slot, and index 8 maps to 0.
                    if (Tools.Count == Tools.Count / ToolsPerPage * ToolsPerPage)
                        maxTools = Tools.Count / ToolsPerPage * ToolsPerPage;
                    else
                        maxTools = ((Tools.Count / ToolsPerPage) + 1) * ToolsPerPage;

                    // i is also the loop counter, so after this reassignment the following slots
                    // continue from the wrapped index.
                    if (i < 0)
                        i = maxTools + i;

                    if (i >= maxTools)
                        i = 0;

                    if (i < Tools.Count && i >= 0)
                    {
                        if (ShowCursorOnFirstTouch && _pressedButtonIndex > -1 && _pressedButtonIndex == i)
                        {
                            DrawCursorAndPressedImage(g, rect, drawingHelper, i);
                            }
                        else
                            if (i == SelectedToolIndex)
                            {
                                if (DisplayCursor)
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, Cursor, this.BackgroundFillDirection);

                                if (KeyNavigation.KeyNavigation 
                                    && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                                {
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect,
                                        KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                    drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex,
                                        Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                                    }
                                else
                        drawingHelper.DrawPngImage(g, rect, Tools[i].ImageSelectedIndex,
                            Tools[i].FontSelected, Tools[i].ForeColorSelected, Tools[i]);
                            }
                            else
                            {
                                if (KeyNavigation.KeyNavigation
                                    && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                                {
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect,
                                        KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                    drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex,
                                        Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                                    }
                                else
                                drawingHelper.DrawPngImage(g, rect, Tools[i].ImageIndex,
                                    Tools[i].Font, Tools[i].ForeColor, Tools[i]);
                                }
                    }
                }

                // A separator goes on the leading edge of each drawn slot, except the first slot
                // of the loop and any slot that starts inside the border.
                if (rect.Y > borderWidth && i != index)
                    DrawSeparator(g, new Point(rect.X + (int)Math.Round(Common.Layout.Margins.ScaleFactor.Height), rect.Y),
                        new Point(rect.X + this.Width - 2 * (int)Math.Round(Common.Layout.Margins.ScaleFactor.Height), rect.Y));

                #endregion
                i++;
                }
                }

		/// <summary>
		/// Draws the tools side by side from left to right.
		/// </summary>
		/// <param name="g">Graphics object.</param>
		/// <param name="delta">Delta value to draw at given position.</param>
		private void DrawVertical(Graphics g, int delta)
		{
			int width, index, last_index_delta, length;
            Rectangle rect = new Rectangle();

            int borderWidth = (int)Math.Round(GetBorderWidth(Border.Left));

            if (this.Dock == DockStyle.Left || this.Dock == DockStyle.Right)
                length = this.Width - borderWidth - this.Radius;
            else
                if (this.Dock == DockStyle.Fill)
                    length = this.Width - borderWidth;
                else
                    length = this.Width - borderWidth - 2 * this.Radius;

            width = length / ToolsPerPage;
            last_index_delta = length % ToolsPerPage;

            index = ActivePage * ToolsPerPage;

            bool bSmallDpi = (System.Environment.OSVersion.Platform != PlatformID.WinCE &&
                ((Parent.Width == 480 && Parent.Height == 588) || (Parent.Width == 640 && Parent.Height == 428)));

            Drawing drawingHelper = new Drawing(GetDPIScaleFactor(), AutoScaleImages, bSmallDpi);
            drawingHelper.ScaleImageCollection(Images);

            int topIter = -delta;
            // Here a Left dock starts at 0, as Fill does, with no radius margin.
            if (this.Dock != DockStyle.Left && this.Dock != DockStyle.Fill)
                topIter = topIter + this.Radius; // For margin in left.

            if (delta < 0)
            {
                // This is the same back-shift as in DrawHorizontal, measured along the width.
                index = index + delta / width - 1;
                topIter = -delta + width * (delta / width - 1);
                }

            rect.Height = this.Height - borderWidth;

            int i = index;
            while (topIter < length)
            {
                rect.Y = 0;
                rect.X = topIter;

                if (last_index_delta > 0)
                {
                    rect.Width = width + 1;
                    topIter = topIter + width + 1;
                    }
                else
                {
                    rect.Width = width;
                    topIter += width;
                    }

                #region Paint item
                last_index_delta--;

                if (i < Tools.Count && i >= 0)
                {
                    if (ShowCursorOnFirstTouch && _pressedButtonIndex > -1 && _pressedButtonIndex == i)
                        {
                        DrawCursorAndPressedImage(g, rect, drawingHelper, i);
                        }
                    else
                        if (i == SelectedToolIndex)
                        {
                            if (DisplayCursor)
                                drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect,
                                    Cursor, this.BackgroundFillDirection);

                            if (KeyNavigation.KeyNavigation 
                                && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                            {
                                drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex, Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                            }
                            else
                                drawingHelper.DrawPngImage(g, rect, Tools[i].ImageSelectedIndex, Tools[i].FontSelected, Tools[i].ForeColorSelected, Tools[i]);
                            }
                            else
                            {
                                if (KeyNavigation.KeyNavigation 
                                    && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                                {
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, 
                                        rect, KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                    drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex, Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                                    }
                                else
                                    drawingHelper.DrawPngImage(g, rect, Tools[i].ImageIndex, Tools[i].Font, Tools[i].ForeColor, Tools[i]);
                            }
                        }
                else if (ContinuousScroll && Tools.Count != 0)
                {
                    int maxTools;

                    // This is the same page-rounded wrap as in DrawHorizontal. The branch is
                    // skipped entirely when there are no tools.
                    if (Tools.Count == Tools.Count / ToolsPerPage * ToolsPerPage)
                        maxTools = Tools.Count / ToolsPerPage * ToolsPerPage;
                    else
                        maxTools = ((Tools.Count / ToolsPerPage) + 1) * ToolsPerPage;

                    if (i < 0)
                        i = maxTools + i;

                    if (i >= maxTools)
                        i = 0;

                    if (i < Tools.Count && i >= 0)
                    {
                        if (ShowCursorOnFirstTouch && _pressedButtonIndex > -1 && _pressedButtonIndex == i)
                        {
                            DrawCursorAndPressedImage(g, rect, drawingHelper, i);
                            }
                        else
                            if (i == SelectedToolIndex)
                            {
                                if (DisplayCursor)
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, 
                                        Cursor, this.BackgroundFillDirection);

                                if (KeyNavigation.KeyNavigation 
                                    && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                                {
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                    drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex, Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                    }
                    else
                        drawingHelper.DrawPngImage(g, rect, Tools[i].ImageSelectedIndex, Tools[i].FontSelected, Tools[i].ForeColorSelected, Tools[i]);
                            }
                            else
                            {
                                if (KeyNavigation.KeyNavigation 
                                    && i == KeyNavigation.HighlightedToolIndex && _keyFocused)
                                {
                                    drawingHelper.DrawImageWithCursor(g, _drawingHelper, 
                                        rect, KeyNavigation.HighlightingCursor, BackgroundFillDirection);
                                    drawingHelper.DrawPngImage(g, rect, Tools[i].ImageHighlightedIndex, 
                                        Tools[i].FontHighlighted, Tools[i].ForeColorHighlighted, Tools[i]);
                                    }
                                else
                        drawingHelper.DrawPngImage(g, rect, Tools[i].ImageIndex, 
                            Tools[i].Font, Tools[i].ForeColor, Tools[i]);
                                }
                            }
                        }

                if (rect.X > borderWidth && i != index)
                DrawSeparator(g, new Point(rect.X, rect.Y + (int)Math.Round(Common.Layout.Margins.ScaleFactor.Height)), 
                    new Point(rect.X, rect.Y + this.Height - 2 * (int)Math.Round(Common.Layout.Margins.ScaleFactor.Height)));

                #endregion
                i++;
                }
                }

		/// <summary>
		/// Slides pages using selected parameters.
		/// </summary>
		/// <param name="time">Delay/speed parameter.</param>
		/// <param name="dim">Slides length.</param>
		private void SlideNext(int time, int dim)
		{
			// Each frame advances dim / time pixels, scaled by DPI, and repaints synchronously
			// through Refresh. Example: width 150, time 10 and scale 1 give 15-pixel steps over 10
			// frames.
			int delta = dim / time;
			if (Orientation == Orientation.Horizontal)
                delta = (int)(delta * Common.Layout.Margins.ScaleFactor.Width);
			else
                delta = (int)(delta * Common.Layout.Margins.ScaleFactor.Height);

			_deltaPage = 0;

			while (_deltaPage < dim)
			{
				this.DirtyForeground = true;
				this.Refresh();

				_deltaPage += delta;
				}
			// The offset is reset before the page changes, so the redraw from ActivePage shows the
			// new page unshifted. Draw wraps or clamps the page number.
			_deltaPage = 0;
			ActivePage++;
			}

		/// <summary>
		/// Slides pages using selected parameters.
		/// </summary>
		/// <param name="time">Delay/speed parameter.</param>
		/// <param name="dim">Slides length.</param>
		private void SlidePrevious(int time, int dim)
		{
			int delta = dim / time;
			if (Orientation == Orientation.Horizontal)
                delta = (int)(delta * Common.Layout.Margins.ScaleFactor.Width);
			else
                delta = (int)(delta * Common.Layout.Margins.ScaleFactor.Height);

			_deltaPage = 0;

			while (Math.Abs(_deltaPage) < dim)
			{
				this.DirtyForeground = true;
				this.Refresh();

				// The offset runs negative here, so the drawing methods start before the page and
				// the previous tools appear.
				_deltaPage -= delta;
				}
			_deltaPage = 0;
			ActivePage--;
			}

		/// <summary>
		/// Draw border and cursor.
		/// </summary>
		/// <param name="g">Graphics object.</param>
		/// <param name="rect">Rectangle.</param>
		/// <param name="drawingHelper">Drawing object.</param>
		/// <param name="index">Selected tool.</param>
		private void DrawCursorAndPressedImage(Graphics g, Rectangle rect, Drawing drawingHelper, int index)
		{
            drawingHelper.DrawImageWithCursor(g, _drawingHelper, rect, Cursor, this.BackgroundFillDirection);
			drawingHelper.DrawPngImage(g, rect, Tools[index].ImageSelectedIndex,
				Tools[index].FontSelected, Tools[index].ForeColorSelected, Tools[index]);
			}

		/// <summary>
		/// Draws separator between tools.
		/// </summary>
		/// <param name="g"></param>
		/// <param name="pA"></param>
		/// <param name="pB"></param>
		private void DrawSeparator(Graphics g, Point pA, Point pB)
		{
                if (!ShowToolsSeparators)
                return;

			float width;
			// The separator pen is one logical pixel wide, scaled along the orientation axis.
			if (Orientation == Orientation.Horizontal)
                width = Common.Layout.Margins.ScaleFactor.Width;
			else
                width = Common.Layout.Margins.ScaleFactor.Height;

			using (Pen p = new Pen(ToolsSeparatorColor, width))
			{
				g.DrawLine(p, pA.X, pA.Y, pB.X, pB.Y);
				}
			}

		/// <summary>
		/// Handle background drawing operation.
		/// </summary>
		/// <param name="gxOff">Graphics drawing object</param>
		protected override void DrawBackGround(Graphics gxOff)
		{
			// Without the gradient, the control is cleared to BackColor and no border is drawn.
			if (!UseGradientBackground)
			{
				gxOff.Clear(this.BackColor);
				return;
				}

            _drawingHelper.SetSmoothingMode(EvreRex.Common.Drawing.SmoothingMode.SmoothingModeDefault);
			if (this.Focused)
			{
				DrawBackground(gxOff, GradientBackgroundFocused);
				}
			else
			{
				DrawBackground(gxOff, GradientBackground);
				}


            // The border is drawn antialiased on Windows CE and with default smoothing elsewhere.
            if (System.Environment.OSVersion.Platform == PlatformID.WinCE)
            {
                _drawingHelper.SetSmoothingMode(EvreRex.Common.Drawing.SmoothingMode.SmoothingModeAntiAlias);
                }
            else
			{
                _drawingHelper.SetSmoothingMode(EvreRex.Common.Drawing.SmoothingMode.SmoothingModeDefault);
                }

			if (this.Focused)
			{
				DrawBorder(gxOff, BorderColorFocused, Radius);
				}
			else
			{
				DrawBorder(gxOff, BorderColor, Radius);
				}

			return;
			}

		/// <summary>
		/// Handle foreground drawing operation.
		/// </summary>
		/// <param name="gxOff">Graphics drawing object.</param>
		protected override void Draw(Graphics gxOff)
		{
			// tmpDelta is the index of the last page. Example at 4 tools per page: 8 tools give 1,
			// 9 tools give 2, and 0 tools give -1.
			int tmpDelta;
			if (Tools.Count == Tools.Count / ToolsPerPage * ToolsPerPage)
				tmpDelta = Tools.Count / ToolsPerPage - 1;
			else
				tmpDelta = Tools.Count / ToolsPerPage;

			// The page is clamped by writing the field directly, so no further redraw is requested
			// from inside painting. Going below the first page wraps to the last page only when
			// ContinuousScroll is set.
			if (_activePage < 0)
				if (this.ContinuousScroll)
					_activePage = tmpDelta;
				else
					_activePage = 0;

			// Going above the last page wraps to page 0 with ContinuousScroll. Otherwise the page
			// becomes Count / ToolsPerPage. For 8 tools at 4 per page that is page 2, which the
			// check below steps back to page 1. For 9 tools it is already the last page, 2.
			if (_activePage > tmpDelta)
				if (this.ContinuousScroll)
					_activePage = 0;
				else
					_activePage = Tools.Count / ToolsPerPage;

			// Protect from out of range error when tools number is a mulifier of tools per page. 
			if (Tools.Count % ToolsPerPage == 0 &&
				Tools.Count / ToolsPerPage == _activePage && _activePage != 0)
				_activePage--;

			// DrawHorizontal lays the tools out along the height and DrawVertical along the width,
			// so a vertical orientation pairs with DrawHorizontal. Both draw against _deltaPage,
			// which is nonzero only while a slide animation runs.
			if (Orientation == Orientation.Vertical)
				DrawHorizontal(gxOff, _deltaPage);
			else
				DrawVertical(gxOff, _deltaPage);
			}

		/// <summary>
		/// Dispose method.
		/// </summary>
		/// <param name="disposing">Bool that indicates disposing.</param>
		protected override void Dispose(bool disposing)
		{
			base.Dispose(disposing);
			// _disposed makes sure the helper and collections are disposed only once, even when
			// Dispose is called again. Base disposal runs first each time.
			if (!_disposed)
			{
				if (_drawingHelper != null) { _drawingHelper.Dispose(); _drawingHelper = null; }
				if (_images != null) { _images.Dispose(); _images = null; }
				// The selection is not validated while the tools are cleared here, so disposal
				// raises no SelectedToolIndexChanged.
				if (_tools != null) { _tools.PropertyChanged -= new System.ComponentModel.PropertyChangedEventHandler(Tools_PropertyChanged); _tools.Dispose(); _tools = null; }
				}
			_disposed = true;
			}

		/// <summary>
		/// Tells if the Dock property should be serialized.
		/// </summary>
		/// <returns>True if Dock isn't None.</returns>
		protected virtual bool ShouldSerializeDock()
		{
			return !(this.Dock == DockStyle.None);
			}
	}
}
