/*
 * Hosts a set of tab pages together with a ToolBar that serves as the tab bar, where each page's
 * Tool sits in the bar at the same index as the page in TabPages. Selection is stored in the bar:
 * SelectedTabIndex forwards to its SelectedToolIndex. When the bar reports a change, the matching
 * page is brought to the front and shown, every other page is hidden, and then
 * SelectedTabIndexChanged is raised. Inserting or removing a page through TabPages adds or removes
 * both the page control and its tool, which keeps the two lists aligned. Most appearance
 * properties forward straight to the bar, each paired with Reset and ShouldSerialize methods, and
 * pages are resized to fill the area the bar leaves free whenever the control size, the bar
 * thickness or the bar position changes.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using EvreRex.Common;
using EvreRex.Common.Drawing;
using EvreRex.Common.Layout;
using System.ComponentModel;
using System;

namespace EvreRex.ToolBar
{
    /// <summary>
    /// Container.
    /// </summary>
    public class TabControl : DoubleBufferingControl
    {
        /// <summary>
        /// Default bar thickness in pixels, used as the reset and serialization baseline for
        /// TabBarHeight in horizontal positions and for TabBarWidth in vertical ones.
        /// </summary>
        private const int TABBAR_HEIGHT = 40;
        /// <summary>
        /// Reset and serialization baseline for MinMouseMove; the constructor never assigns it, so
        /// the starting value is whatever the ToolBar chooses.
        /// </summary>
        private const int MIN_MOUSE_MOVE = 50;
        /// <summary>
        /// Reset and serialization baseline for TabsPerPage.
        /// </summary>
        private const int TABS_PER_PAGE = 4;

        /// <summary>
        /// Static, so one bitmap is shared by every TabControl instance; setting it through any
        /// instance replaces it for all of them.
        /// </summary>
        internal static Bitmap StaticBackgroundBmp;
        /// <summary>
        /// The tab bar, created in InitTabBar and holding one tool per page in page order. Nearly
        /// every public property reads or writes it, so it must exist before they are used.
        /// </summary>
        private ToolBar _ToolBar;
        /// <summary>
        /// Pages of this control; its InsertComplete and RemoveEvent handlers mirror each change
        /// into the bar's Tools and into Controls.
        /// </summary>
        private TabPageCollection _TabPages;
        /// <summary>
        /// Backing field, assigned before ApplyTabBarPosition runs so that the reset helpers called
        /// from there see the new position.
        /// </summary>
        private TabBarPositions _TabBarPosition;
        /// <summary>
        /// Delegate behind the SelectedTabIndexChanged event accessors; null until a handler is
        /// added.
        /// </summary>
        private EventHandler SelectedTabIndexChangedEvent;
        /// <summary>
        /// Created in InitializeComponent; Dispose releases pages and bar only while this is
        /// non-null.
        /// </summary>
        private IContainer components;

        #region Constructor
        /// <summary>
        /// Инициализация нового экземпляра класса TabControl.
        /// </summary>
        public TabControl()
            : base()
        {
            // Runs first, so components exists and DPI scaling is set before any child control is
            // added.
            InitializeComponent();

            // The collection is created before InitTabBar, so the UpdateTabSize call made during
            // bar setup sees an empty collection rather than a null one.
            _TabPages = new TabPageCollection(this);
            _TabPages.InsertComplete += new TabPageCollectionChangedEventHandler(TabPages_InsertComplete);

            // Removal handler. Example with three pages and the last one selected: removing index
            // 2 selects index 1 before the tool and the page are taken away.
            _TabPages.RemoveEvent +=
                new TabPageCollectionChangedEventHandler(
                    delegate(object sender, TabPageCollectionEventArgs e)
                    {
                        // The page has already left TabPages, but its tool is still in the tab
                        // bar; the page that follows a removed first page is selected only once
                        // its tool has moved up to index 0.
                        bool selectFirst = e.Index == 0 && e.Index == SelectedTabIndex;
                        // The selection moves back one step while the removed tool still sits at
                        // its old index; removing the selected first page gives -1 here, which
                        // means no selection.
                        if (e.Index == SelectedTabIndex)
                        {
                            SelectedTabIndex = e.Index - 1;
                        }

                        // The tool leaves the bar only after the selection has moved off it, and
                        // then the page leaves Controls.
                        _ToolBar.Tools.Remove(e.TabPage.Tool);
                        Controls.Remove(e.TabPage);
                        if (selectFirst && TabPages_IsNotEmpty())
                        {
                            SelectedTabIndex = 0;
                        }
                    });

            // Bottom is the default position, matching ResetTabBarPosition and
            // ShouldSerializeTabBarPosition.
            this._TabBarPosition = TabBarPositions.Bottom;
            // Needs _TabPages, created above, and sets _ToolBar, on which every property below
            // relies.
            InitTabBar();
            // Applies the default 40-pixel bar height once the bar is docked; through the setter
            // this also resizes any pages.
            this.TabBarHeight = TABBAR_HEIGHT;
        }
        #endregion

        /// <summary>
        /// Reset and serialization baselines for BorderColor and SeparatorColor.
        /// </summary>
        private static Color BORDER_COLOR = Color.DimGray;
        private static Color BACK_COLOR = Color.White;
        private static Color SEPARATOR_COLOR = Color.Black;

        #region Properties

        #region BackColor
        /// <summary>
        /// Устанавливает цвет фона всего контейнера с вкладками
        /// </summary>
        public override Color BackColor
        {
            get
            {
                return base.BackColor;
            }
            set
            {
                // The comparison is made against the bar's color, not this control's own, so a
                // value the bar already has is not passed to the base either.
                if (_ToolBar.BackColor != value)
                {
                    _ToolBar.BackColor = value;
                    base.BackColor = value;
                }
            }
        }

        /// <summary>
        /// Exposes the bar's cursor settings read-only; returns null when there is no bar or the
        /// bar has no cursor object.
        /// </summary>
        public CursorSettings TabBarCursor
        {
            get
            {
                if (_ToolBar != null && _ToolBar.Cursor != null)
                {
                    return _ToolBar.Cursor;
                }
                return null;
            }
        }

        #endregion

        #region TabBar позиция
        /// <summary>
        /// Свойство позволяет узнать или задать расположение панели с вкладками(TabBar) в контейнере TabControl. 
        /// TabBarPositions представлены в виде перечисления. Top - панель перемещается в верхнюю часть контейнера и 
        /// контейнер с вкладками растягивается на всю длину, Left - панель вкладок перемещается влево, Right - панель 
        /// вкладок перемещается вправо, Bottom - панель вкладок перемещается вниз и растягивается на всю длину контейнера 
        /// с вкладками
        /// </summary>
        public TabBarPositions TabBarPosition
        {
            get
            {
                return _TabBarPosition;
            }
            set
            {
                // Repositioning happens only on a real change; the field is set first because
                // ApplyTabBarPosition and the reset helpers it calls read TabBarPosition.
                if (_TabBarPosition != value)
                {
                    _TabBarPosition = value;
                    // обновляем TabBar позицию
                    ApplyTabBarPosition();
                }
            }
        }

        #region TabBarPosition

        /// <summary>
        /// The Windows Forms designer finds ShouldSerialize and Reset methods by property name;
        /// each such pair decides whether a property is written to designer code and what Reset
        /// restores. Here only a position other than Bottom is written.
        /// </summary>
        protected virtual bool ShouldSerializeTabBarPosition()
        {
            return (_TabBarPosition != TabBarPositions.Bottom);
        }

        protected virtual void ResetTabBarPosition()
        {
            this.TabBarPosition = TabBarPositions.Bottom;
        }

        #endregion
        #endregion

        #region Background Image
        /// <summary>
        /// Свойство позволяющее устанавливать фоновую картинку для всего контейнера с вкладками. Используется для обновления 
        /// фона всего контейнера (например при переключении между вкладками, при перетаскивании вкладки и т.д.).
        /// </summary>
        public Bitmap StaticBackgroundImage
        {
            get
            {
                return StaticBackgroundBmp;
            }
            set
            {
                // Assigning the same bitmap again keeps it without disposing it.
                if (StaticBackgroundBmp != null && StaticBackgroundBmp != value)
                {
                    StaticBackgroundBmp.Dispose();
                }

                StaticBackgroundBmp = value;

                // Only this instance's pages are refreshed, even though the bitmap field is shared
                // by all instances.
                for (int i = 0; i < _TabPages.Count; i++)
                {
                    _TabPages[i].RefreshBackground();
                }
            }
        }

        #region StaticBackgroundImage

        /// <summary>
        /// Going through the setter, so the current bitmap is disposed and the pages are refreshed.
        /// </summary>
        protected virtual void ResetStaticBackgroundImage()
        {
            this.StaticBackgroundImage = null;
        }

        /// <summary>
        /// Serialized only while a bitmap is set.
        /// </summary>
        protected virtual bool ShouldSerializeStaticBackgroundImage()
        {
            return (this.StaticBackgroundImage != null);
        }
        #endregion

        #endregion

        #region MinMouseMove
        /// <summary>
        /// Свойство позволяет задавать погрешность при определении жестов. Погрешность измеряется в пикселях. 
        /// Использовать только после инициализации контрола.
        /// </summary>
        public int MinMouseMove
        {
            get
            {
                return _ToolBar.MinMouseMove;
            }
            set
            {
                _ToolBar.MinMouseMove = value;
            }
        }

        #region MinMouseMove

        /// <summary>
        /// Restores the 50-pixel baseline.
        /// </summary>
        protected virtual void ResetMinMouseMove()
        {
            this.MinMouseMove = MIN_MOUSE_MOVE;
        }

        protected virtual bool ShouldSerializeMinMouseMove()
        {
            return (MinMouseMove != MIN_MOUSE_MOVE);
        }
        #endregion

        #endregion

        #region ShowSeparators
        /// <summary>
        /// Свойство позволяющее переключать отображение разделителей вкладок(true - отображать)
        /// </summary>
        public bool ShowSeparators
        {
            get
            {
                return _ToolBar.ShowToolsSeparators;
            }
            set
            {
                _ToolBar.ShowToolsSeparators = value;
            }
        }

        #region ShowSeparators

        /// <summary>
        /// Separators default to on, so ShouldSerializeShowSeparators writes the value only when it
        /// is false.
        /// </summary>
        protected virtual void ResetShowSeparators()
        {
            ShowSeparators = true;
        }

        protected virtual bool ShouldSerializeShowSeparators()
        {
            return (!ShowSeparators);
        }
        #endregion

        #endregion

        #region SeparatorColor
        /// <summary>
        /// Свойство позволяет устанавливать цвет разделителей между вкладками.
        /// </summary>
        public Color SeparatorColor
        {
            get
            {
                return _ToolBar.ToolsSeparatorColor;
            }
            set
            {
                _ToolBar.ToolsSeparatorColor = value;
            }
        }

        #region SeparatorColor

        /// <summary>
        /// Resets to black; the color is serialized only when it differs from black.
        /// </summary>
        protected virtual void ResetSeparatorColor()
        {
            this.SeparatorColor = SEPARATOR_COLOR;
        }

        protected virtual bool ShouldSerializeSeparatorColor()
        {
            return (this.SeparatorColor != SEPARATOR_COLOR);
        }

        #endregion

        #endregion

        #region ActiveTabBarPage
        /// <summary>
        /// Содержит номер активной страницы панели вкладок(TabBar). Использовать только после инициализации всех страниц. 
        /// Дефолтное значение для этого свойства = 0.
        /// </summary>
        public int ActiveTabBarPage
        {
            get
            {
                return _ToolBar.ActivePage;
            }
            set
            {
                _ToolBar.ActivePage = value;
            }
        }

        #region ActiveTabBarPage

        /// <summary>
        /// Always serialized, whatever the page number.
        /// </summary>
        protected virtual bool ShouldSerializeActiveTabBarPage()
        {
            return true;
        }

        #endregion

        #endregion

        #region TabBarWidth
        /// <summary>
        /// Свойство позволяет устанавливать толщину панели вкладок, учитывается только если TabBarPosition = Left или Right.
        /// </summary>
        public int TabBarWidth
        {
            get
            {
                return _ToolBar.Width;
            }
            set
            {
                // Pages are resized only when the width really changes; assigning the current
                // width does nothing.
                if (_ToolBar.Width != value)
                {
                    _ToolBar.Width = value;
                    UpdateTabSize();
                }
            }
        }

        #region TabBarWidth

        /// <summary>
        /// Width matters only for Left and Right, so it is serialized only there and only when it
        /// differs from 40. Example: Left with width 60 is written, Top with width 60 is not.
        /// </summary>
        protected virtual bool ShouldSerializeTabBarWidth()
        {
            return ((TabBarWidth != TABBAR_HEIGHT) &&
                (TabBarPosition == TabBarPositions.Left || TabBarPosition == TabBarPositions.Right));
        }

        /// <summary>
        /// In the Top and Bottom positions this does nothing and leaves the width as it is.
        /// </summary>
        protected virtual void ResetTabBarWidth()
        {
            if ((TabBarPosition == TabBarPositions.Left || TabBarPosition == TabBarPositions.Right))
            {
                this.TabBarWidth = TABBAR_HEIGHT;
            }
        }
        #endregion

        #endregion

        #region TabBarHeight

        /// <summary>
        /// Свойство позволяет устанавливать высоту панели вкладок, учтывается только если TabBarPosition = Top или Bottom.
        /// </summary>
        public int TabBarHeight
        {
            get
            {
                return _ToolBar.Height;
            }
            set
            {
                // As with TabBarWidth, the page resize runs only on a real change.
                if (_ToolBar.Height != value)
                {
                    _ToolBar.Height = value;
                    UpdateTabSize();
                }
            }
        }

        #region TabBarHeight

        /// <summary>
        /// Counterpart of ShouldSerializeTabBarWidth for the horizontal positions.
        /// </summary>
        protected virtual bool ShouldSerializeTabBarHeight()
        {
            return ((TabBarHeight != TABBAR_HEIGHT) &&
                (TabBarPosition == TabBarPositions.Top || TabBarPosition == TabBarPositions.Bottom));
        }

        /// <summary>
        /// Also called from ApplyTabBarPosition when the bar turns horizontal.
        /// </summary>
        protected virtual void ResetTabBarHeight()
        {
            if (TabBarPosition == TabBarPositions.Top || TabBarPosition == TabBarPositions.Bottom)
            {
                this.TabBarHeight = TABBAR_HEIGHT;
            }
        }
        #endregion

        #endregion

        #region AutoScaleImages

        /// <summary>
        /// Свойтво позволяющее программно отключать увеличение вкладки при её выборе.
        /// </summary>
        public bool AutoScaleImages
        {
            get
            {
                return _ToolBar.AutoScaleImages;
            }
            set
            {
                _ToolBar.AutoScaleImages = value;
            }
        }

        #region AutoScaleImages

        /// <summary>
        /// The default is true, so only false is serialized.
        /// </summary>
        protected virtual void ResetAutoScaleImages()
        {
            this.AutoScaleImages = true;
        }

        protected virtual bool ShouldSerializeAutoScaleImages()
        {
            return (!AutoScaleImages);
        }
        #endregion

        #endregion

        #region UseGradientBackground
        /// <summary>
        /// Свойство позволяет включить или выключить отображение градиентного заполнения фона.
        /// </summary>
        public bool UseGradientBackground
        {
            get
            {
                return _ToolBar.UseGradientBackground;
            }
            set
            {
                _ToolBar.UseGradientBackground = value;
            }
        }

        #region UseGradientBackground

        /// <summary>
        /// Same pattern: true is the default, and only false is serialized.
        /// </summary>
        protected virtual void ResetUseGradientBackground()
        {
            this.UseGradientBackground = true;
        }

        protected virtual bool ShouldSerializeUseGradientBackground()
        {
            return (!UseGradientBackground);
        }

        #endregion

        #endregion

        #region TabPages
        /// <summary>
        /// Свойство возвращает коллекцию вкладок
        /// </summary>
        public TabPageCollection TabPages
        {
            get
            {
                return _TabPages;
            }
        }

        #region TabPages

        protected virtual void ResetTabPages()
        {
            TabPages.Clear();
        }

        #endregion

        #endregion

        #region BorderColor

        /// <summary>
        /// Устанавливает цвет рамки
        /// </summary>
        public Color BorderColor
        {
            get
            {
                return _ToolBar.BorderColor;
            }
            set
            {
                // Focused and unfocused border colors are set together, so the border looks the
                // same whether or not the bar has focus.
                _ToolBar.BorderColor = value;
                _ToolBar.BorderColorFocused = value;
            }
        }

        #region BorderColor

        /// <summary>
        /// Resets to dim gray, the same color InitTabBar gives both border colors.
        /// </summary>
        protected virtual void ResetBorderColor()
        {
            this.BorderColor = BORDER_COLOR;
        }

        protected virtual bool ShouldSerializeBorderColor()
        {
            return (this.BorderColor != BORDER_COLOR);
        }

        #endregion

        #endregion

        #region GradientBackground

        /// <summary>
        /// Свойство позволяет устанавливать градиентное заполнение фона
        /// </summary>
        public InkColor GradientBackground
        {
            get
            {
                return _ToolBar.GradientBackground;
            }
        }

        #region GradientBackground

        /// <summary>
        /// Sets the four gradient stops one at a time and leaves the two middle ones empty. If the
        /// gradient reports these changes through PropertyChanged, the handler added in InitTabBar
        /// copies them to the focused gradient.
        /// </summary>
        protected virtual void ResetGradientBackground()
        {
            GradientBackground.Color1 = Color.FromArgb(149, 149, 149);
            GradientBackground.Color2 = Color.Empty;
            GradientBackground.Color3 = Color.Empty;
            GradientBackground.Color4 = Color.FromArgb(36, 36, 36);
        }

        #endregion

        #endregion

        #region ActiveTabColors

        /// <summary>
        /// Задает градиентное заполнение для ярлыка активной вкладки
        /// </summary>
        public InkColor ActiveTabColors
        {
            get
            {
                return _ToolBar.Cursor.CursorBackground;
            }
        }

        /// <summary>
        /// These are the same colors that InitTabBar passes as the cursor background defaults.
        /// </summary>
        protected virtual void ResetActiveTabColors()
        {
            ActiveTabColors.Color1 = Color.LightGray;
            ActiveTabColors.Color2 = Color.Empty;
            ActiveTabColors.Color3 = Color.Empty;
            ActiveTabColors.Color4 = Color.DimGray;
        }

        #endregion

        #region SelectedTabIndex
        /// <summary>
        /// Свойство возвращает, либо устанавливает активную вкладку
        /// </summary>
        public int SelectedTabIndex
        {
            get
            {
                // Selection is stored only in the bar; -1 means no tab is selected.
                return _ToolBar.SelectedToolIndex;
            }
            set
            {
                _ToolBar.SelectedToolIndex = value;
            }
        }

        #region SelectedTabIndex

        protected virtual void ResetSelectedTabIndex()
        {
            // -1 deselects every tab, and UpdateTabVisibility hides all pages for any negative
            // index.
            SelectedTabIndex = -1;
        }

        protected virtual bool ShouldSerializeSelectedTabIndex()
        {
            return (SelectedTabIndex != -1);
        }

        #endregion

        #endregion

        #region TabsPerPage
        /// <summary>
        /// Свойство задает возможное количество отображаемых вкладок за одну страницу(или экран)
        /// </summary>
        public int TabsPerPage
        {
            get
            {
                return _ToolBar.ToolsPerPage;
            }
            set
            {
                _ToolBar.ToolsPerPage = value;
            }
        }

        #region TabsPerPage

        /// <summary>
        /// Restores four tabs per page.
        /// </summary>
        protected virtual void ResetTabsPerPage()
        {
            this.TabsPerPage = TABS_PER_PAGE;
        }

        protected virtual bool ShouldSerializeTabsPerPage()
        {
            return (this.TabsPerPage != TABS_PER_PAGE);
        }
        #endregion

        #endregion

        #region Opacity
        /// <summary>
        /// Устанавливает уровень прозрачности фона для панели вкладок. Значения от 0 до 100. 0 - полностью прозрачный фон, 
        /// 100 - полностью не прозрачный.
        /// </summary>
        public override byte BackgroundOpacityPercent
        {
            get
            {
                return _ToolBar.BackgroundOpacityPercent;
            }
            set
            {
                _ToolBar.BackgroundOpacityPercent = value;
            }
        }

        /// <summary>
        /// Свойство позволяет задавать непрозрачность фона всего контейнера.
        /// </summary>
        public override byte OpacityPercent
        {
            get
            {
                return _ToolBar.OpacityPercent;
            }
            set
            {
                _ToolBar.OpacityPercent = value;
            }
        }
        #endregion

        #region Images
        /// <summary>
        /// Используется для настройки картинок, отображаемых на ярлыках вкладок элемента TabControl
        /// </summary>
        public PngImageCollection Images
        {
            get
            {
                return _ToolBar.Images;
            }
        }

        #region Images

        protected virtual void ResetImages()
        {
            Images.Clear();
        }

        #endregion

        #endregion

        #region ContinuousScroll
        /// <summary>
        /// Устанавливает возможность перелистывания вкладок.
        /// </summary>
        public bool ContinuousScroll
        {
            get
            {
                return _ToolBar.ContinuousScroll;
            }
            set
            {
                _ToolBar.ContinuousScroll = value;
            }
        }

        #region ContinuousScroll

        /// <summary>
        /// False is the default set in InitTabBar, so only true is serialized.
        /// </summary>
        protected virtual bool ShouldSerializeContinuousScroll()
        {
            return (ContinuousScroll);
        }

        protected virtual void ResetContinuousScroll()
        {
            ContinuousScroll = false;
        }

        #endregion

        #endregion

        #region ShowCursorOnFirstTouch
        /// <summary>
        /// Позволяет программно отключать отображение курсора на месте вкладки, на которую был тач(shtilus).
        /// </summary>
        public bool ShowCursorOnFirstTouch
        {
            get
            {
                return _ToolBar.ShowCursorOnFirstTouch;
            }
            set
            {
                _ToolBar.ShowCursorOnFirstTouch = value;
            }
        }

        #region ShowCursorOnFirstTouch

        /// <summary>
        /// Same pattern as ContinuousScroll: false is set in InitTabBar, and only true is
        /// serialized.
        /// </summary>
        protected virtual bool ShouldSerializeShowCursorOnFirstTouch()
        {
            return (ShowCursorOnFirstTouch);
        }

        protected virtual void ResetShowCursorOnFirstTouch()
        {
            ShowCursorOnFirstTouch = false;
        }

        #endregion

        #endregion

        #region SelectedTabPage
        /// <summary>
        /// Свойство возвращающее, либо устанавливающее активную вкладку 
        /// </summary>
        public TabPage SelectedTabPage
        {
            get
            {
                // Any index outside the collection, including -1, gives null.
                if (SelectedTabIndex < 0 || SelectedTabIndex >= TabPages.Count)
                {
                    return null;
                }

                return TabPages[SelectedTabIndex];
            }
            set
            {
                // A page that is not in this control's collection is ignored, and the selection
                // stays as it was.
                if (TabPages.Contains(value))
                {
                    this.SelectedTabIndex = TabPages.IndexOf(value);
                }
            }
        }

        #region SelectedTabPage

        /// <summary>
        /// Never serialized, because SelectedTabIndex already carries the selection.
        /// </summary>
        protected virtual bool ShouldSerializeSelectedTabPage()
        {
            return false;
        }

        #endregion

        #endregion  

        #endregion

        #region Events
        /// <summary>
        /// Событие передачи фокуса активной странице(вкладке)
        /// </summary>
        public event EventHandler SelectedTabIndexChanged
        {
            // Explicit accessors store handlers in the private delegate that
            // OnSelectedTabIndexChanged invokes.
            add
            {
                this.SelectedTabIndexChangedEvent += value;
            }
            remove
            {
                this.SelectedTabIndexChangedEvent -= value;
            }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Builds and configures the bar, once, from the constructor. Orientation and dock are
        /// applied first, then the cursor, border, background and behaviour defaults are set, and
        /// the bar joins Controls last.
        /// </summary>
        private void InitTabBar()
        {
            _ToolBar = new ToolBar();

            // ApplyTabBarPosition reads the new bar's orientation and may reset its thickness and
            // resize pages, so the bar must be created before this call.
            ApplyTabBarPosition();

            // These cursor background colors match the ones ResetActiveTabColors restores.
            _ToolBar.Cursor.SetDefaultValues(Color.DimGray, new InkColor(Color.LightGray, Color.Empty, Color.Empty, Color.DimGray),
                Color.LightGray, 0, new Margins(0, 0, 0, 0), true);

            _ToolBar.Cursor.ResetCursorSettings();

            #region Border

            _ToolBar.BorderColor = Color.DimGray;
            _ToolBar.BorderColorFocused = Color.DimGray;

            #endregion

            #region BackGround
            // The bar's current first and last gradient colors become the defaults, and the two
            // middle stops are cleared.
            _ToolBar.GradientBackground.SetDefaultValues(_ToolBar.GradientBackground.Color1, Color.Empty, Color.Empty,
                _ToolBar.GradientBackground.Color4);
            // The focused gradient is made a copy of the normal one, so focus does not change the
            // bar's background.
            _ToolBar.GradientBackgroundFocused.Color1 = _ToolBar.GradientBackground.Color1;
            _ToolBar.GradientBackgroundFocused.Color2 = _ToolBar.GradientBackground.Color2;
            _ToolBar.GradientBackgroundFocused.Color3 = _ToolBar.GradientBackground.Color3;
            _ToolBar.GradientBackgroundFocused.Color4 = _ToolBar.GradientBackground.Color4;
            #endregion

            #region Settings

            _ToolBar.ShowCursorOnFirstTouch = false;
            _ToolBar.ContinuousScroll = false;

            #endregion

            #region Events

            // Keeps that copy in step: any change to the normal gradient reported through
            // PropertyChanged is copied to the focused gradient.
            _ToolBar.GradientBackground.PropertyChanged +=
                new PropertyChangedEventHandler(
                    delegate(object sender, PropertyChangedEventArgs e)
                    {
                        _ToolBar.GradientBackgroundFocused.Color1 = _ToolBar.GradientBackground.Color1;
                        _ToolBar.GradientBackgroundFocused.Color2 = _ToolBar.GradientBackground.Color2;
                        _ToolBar.GradientBackgroundFocused.Color3 = _ToolBar.GradientBackground.Color3;
                        _ToolBar.GradientBackgroundFocused.Color4 = _ToolBar.GradientBackground.Color4;
                    });


            // This handler is where page visibility follows the bar's selection and where
            // SelectedTabIndexChanged is raised.
            _ToolBar.SelectedToolIndexChanged += new EventHandler(InnerTabBar_SelectedToolIndexChanged);

            #endregion

            // Added after setup; pages are added as children of this same control later, in
            // TabPages_InsertComplete.
            this.Controls.Add(_ToolBar);
        }

        /// <summary>
        /// Docks and orients the bar for TabBarPosition, resets the bar thickness when the
        /// orientation flips, then resizes every page.
        /// </summary>
        private void ApplyTabBarPosition()
        {
            // запоминаем ориентацию
            Orientation tabBarOrientation = _ToolBar.Orientation;

            switch (TabBarPosition)
            {
                case TabBarPositions.Top:
                    {
                        _ToolBar.Orientation = Orientation.Horizontal;
                        _ToolBar.Dock = DockStyle.Top;
                        break;
                    }
                case TabBarPositions.Left:
                    {
                        _ToolBar.Orientation = Orientation.Vertical;
                        _ToolBar.Dock = DockStyle.Left;
                        break;
                    }
                case TabBarPositions.Right:
                    {
                        _ToolBar.Orientation = Orientation.Vertical;
                        _ToolBar.Dock = DockStyle.Right;
                        break;
                    }
                case TabBarPositions.Bottom:
                    {
                        _ToolBar.Orientation = Orientation.Horizontal;
                        _ToolBar.Dock = DockStyle.Bottom;
                        break;
                    }
                // Any value outside the four named positions is handled like Bottom.
                default:
                    {
                        _ToolBar.Orientation = Orientation.Horizontal;
                        _ToolBar.Dock = DockStyle.Bottom;
                        break;
                    }
            }

            // сбрасываем размер панели с вкладками на дефолтный
            if (_ToolBar.Orientation != tabBarOrientation)
            {
                // Example: Top to Left flips to vertical and resets the width to 40, while Top to
                // Bottom keeps a custom height because the orientation stays horizontal.
                if (_ToolBar.Orientation == Orientation.Vertical)
                {
                    ResetTabBarWidth();
                }
                else if (_ToolBar.Orientation == Orientation.Horizontal)
                {
                    ResetTabBarHeight();
                }
            }

            // применяем новые размеры вкладкам (высота или ширина в зависиости от _Orientation)
            UpdateTabSize();
        }

        /// <summary>
        /// Also false after Dispose, when the collection field has been set to null.
        /// </summary>
        private bool TabPages_IsNotEmpty()
        {
            return (TabPages != null && TabPages.Count > 0);
        }

        /// <summary>
        /// Shows the page for the bar's new selection before raising the public event, so handlers
        /// already see the right page.
        /// </summary>
        private void InnerTabBar_SelectedToolIndexChanged(object sender, EventArgs e)
        {
            UpdateTabVisibility(_ToolBar.SelectedToolIndex);

            // генерируем событие
            OnSelectedTabIndexChanged(EventArgs.Empty);
        }

        /// <summary>
        /// A negative index hides all pages. A valid index of an enabled page shows that page on
        /// top and hides the rest. An index out of range, or one that points to a disabled page,
        /// changes nothing, so the page shown before stays shown.
        /// </summary>
        private void UpdateTabVisibility(int tabIndex)
        {
            if (tabIndex < 0)
            {
                foreach (TabPage page in TabPages)
                {
                    page.Visible = false;
                }
            }
            else
            {
                if (_TabPages != null && tabIndex >= 0 && tabIndex < _TabPages.Count && TabPages[tabIndex].Enabled)
                {
                    foreach (TabPage page in TabPages)
                    {
                        if (TabPages.IndexOf(page) == tabIndex)
                        {
                            // BringToFront raises it above its sibling pages, which all cover the
                            // same area.
                            page.BringToFront();
                            page.Visible = true;
                        }
                        else
                        {
                            page.Visible = false;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Empty overrides: the container draws nothing in these steps, so what shows comes from
        /// its child controls, the bar and the pages.
        /// </summary>
        protected override void Draw(Graphics gxOff)
        {
        }

        protected override void DrawBackGround(Graphics gxBack)
        {
        }

        protected override void OnResize(EventArgs e)
        {
            // обновляем размер вкладок при изменении размеров контролла
            base.OnResize(e);
            // Runs after the base handler, so Width and Height already hold the new size.
            UpdateTabSize();
        }

        /// <summary>
        /// Sizes a page to the area the bar leaves free. Example with a 240 by 320 control and a
        /// 40-pixel bar: Top gives 240 by 280 at (0, 40), Bottom gives 240 by 280 at (0, 0), Left
        /// gives 200 by 320 at (40, 0), Right gives 200 by 320 at (0, 0). Any other position leaves
        /// the page unchanged.
        /// </summary>
        private void SetTabSize(TabPage tp)
        {
            if (TabBarPosition == TabBarPositions.Top)
            {
                tp.Height = Height - TabBarHeight;
                tp.Width = Width;
                tp.Location = new Point(0, TabBarHeight);
            }
            else if (TabBarPosition == TabBarPositions.Bottom)
            {
                tp.Height = Height - TabBarHeight;
                tp.Width = Width;
                tp.Location = new Point(0, 0);
            }
            else if (TabBarPosition == TabBarPositions.Left)
            {
                tp.Width = Width - TabBarWidth;
                tp.Height = Height;
                tp.Location = new Point(TabBarWidth, 0);
            }
            else if (TabBarPosition == TabBarPositions.Right)
            {
                tp.Width = Width - TabBarWidth;
                tp.Height = Height;
                tp.Location = new Point(0, 0);
            }
        }

        /// <summary>
        /// Called on resize and on changes to the bar thickness or position; it does nothing while
        /// there are no pages.
        /// </summary>
        private void UpdateTabSize()
        {
            if (TabPages_IsNotEmpty())
            {
                foreach (TabPage page in TabPages)
                {
                    SetTabSize(page);
                }
            }
        }

        /// <summary>
        /// Реализует вызов перерисовки элемента управления. Позволяет определять, необходимо ли обновлять родительский контейнер, 
        /// если выполняется перерисовка фона.
        /// </summary>
        /// <param name="bDropParent"></param>
        public virtual void RedrawBackground(bool bDropParent)
        {
            // Sets the inherited DirtyParent flag from the argument before the base redraw runs.
            DirtyParent = bDropParent;
            base.RedrawBackground();
        }

        /// <summary>
        /// Insertion handler: the page is sized, hidden and parented, and its tool is inserted into
        /// the bar at the page's own index.
        /// </summary>
        private void TabPages_InsertComplete(object sender, TabPageCollectionEventArgs e)
        {
            // Outside Windows CE, the page is sized between its ChangeAnchors and RestoreAnchors
            // calls; on Windows CE it is sized directly.
            if (IsDesktop())
            {
                e.TabPage.ChangeAnchors();
                SetTabSize(e.TabPage);
                e.TabPage.RestoreAnchors();
            }
            else
            {
                SetTabSize(e.TabPage);
            }

            // New pages start hidden; only the selected page is shown further down.
            e.TabPage.Visible = false;

            // A page that is already a child is not added a second time.
            if (!this.Controls.Contains(e.TabPage))
            {
                this.Controls.Add(e.TabPage);
            }

            // Inserting at e.Index keeps tool positions aligned with page positions, and selection
            // by index depends on that alignment.
            _ToolBar.Tools.Insert(e.Index, e.TabPage.Tool);

            // The first page inserted while nothing is selected becomes selected. Example: with an
            // empty control, a page inserted at 0 turns -1 into 0, and because e.Index equals 0
            // the page is shown next.
            if (SelectedTabIndex == -1 && TabPages_IsNotEmpty())
            {
                SelectedTabIndex = 0;
            }

            // The page is shown here directly, whether or not the bar raised its selection event
            // just above.
            if (e.Index == SelectedTabIndex)
            {
                UpdateTabVisibility(e.Index);
            }
        }

        /// <summary>
        /// True on every platform other than Windows CE.
        /// </summary>
        private bool IsDesktop()
        {
            return (System.Environment.OSVersion.Platform != PlatformID.WinCE);
        }        

        #region OnSelectedTabIndexChanged
        /// <summary>
        /// Создает событие активации вкладки.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnSelectedTabIndexChanged(EventArgs e)
        {
            // Skips invocation when there are no subscribers; handlers receive this control as the
            // sender.
            if (this.SelectedTabIndexChangedEvent != null)
            {
                this.SelectedTabIndexChangedEvent(this, e);
            }
        }
        #endregion


        #endregion

        #region Dispose
        /// <summary>
        /// Освобождает все занятые контролом ресурсы.
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // Pages and bar are released only on an explicit dispose and only while components
            // exists, which InitializeComponent creates. Both fields are null afterwards, so
            // properties that forward to them must not be used after disposal.
            if (disposing && components != null)
            {
                components.Dispose();
                if (_TabPages != null)
                {
                    _TabPages.Dispose();
                    _TabPages = null;
                }
                if (_ToolBar != null)
                {
                    _ToolBar.Dispose();
                    _ToolBar = null;
                }
                
            }
            // The base is called in every case, whether or not the cleanup above ran.
            base.Dispose(disposing);
        }
        #endregion

        #region Designer

        /// <summary>
        /// Setup run first from the constructor: it creates the components container checked in
        /// Dispose and sets DPI-based automatic scaling.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
        }

        #endregion
    }
}
