/*
 * Shows a chart legend as a double-buffered control, with one item per data series made of a
 * marker and the series name, flowed into rows inside the control's margins. RecreateShapes
 * rebuilds the items whenever the series collection, the chart, the margins or an appearance
 * property changes. On each foreground paint, Render lays the items out again and draws them. The
 * panel listens to PropertyChanged on the attached chart, its series collection and its margins,
 * and detaches from the old object whenever one is replaced. Setting LineChart also replaces
 * DataSeries with the chart's ChartData.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using EvreRex.Common;
using EvreRex.Common.TextRenderer;
using EvreRex.Common.Layout;

namespace EvreRex.LineChart
{
    /// <summary>
    /// Класс предназначенный для отображения Легенды для линейной диаграммы
    /// </summary>
    public class TLegendPanel : DoubleBufferingControl
    {
        #region DataMembers

        // Стандартный стиль шрифта легенды
        private readonly System.Drawing.FontStyle m_DefaultFontStyle;
        // Стандартный цвет текста легенды
        private readonly Color m_DefaultFontColor = Color.Black;
        // Стандартный размер маркера
        private readonly Size m_DefaultBulletSize = new Size(10, 10);
        // Стандартные габариты элемента легенды
        private readonly Size m_DefaultItemSize = new Size(100, 12);
        // Стандартные отступы
        private readonly Margins m_DefaultMargins = new Margins(0, 0, 0, 0);

        // Размер стандартного маркера
        private Size m_BulletSize;
        // Габариты элемента легенды
        private Size m_ItemSize;
        // Цвет стандартный для текста легенды
        private Color m_FontColor;
        // Ресурсы для текста легенды
        private Font m_Font;
        // Ширина места под маркер
        private int m_BulletPlaceWidth;
        // Коллекция с сериями, для которых отображается рисунок
        private DataSeriesCollection myDataSeries = null;
        // Коллекция фигур, отображающих легенду.
        private ShapeCollection m_lstShapes = new ShapeCollection();

        /// <summary>
        /// This instance is created once and never replaced; the constructor copies the default
        /// values into it and then subscribes to its changes.
        /// </summary>
        private Margins m_Margins = new Margins();

        /// <summary>
        /// The chart whose PropertyChanged triggers a rebuild; it is set only through LineChart, so
        /// subscriptions stay balanced.
        /// </summary>
        private LineChart m_LineChart;

        #endregion

        #region Methods

        /// <summary>
        /// конструктор
        /// </summary>
        public TLegendPanel()
        {
            //Создание фонта для TControl
            m_Font = new Font(DefaultValue.Font_FamilyName, 10f, m_DefaultFontStyle);
            // m_DefaultFontStyle is never assigned, so the font above uses FontStyle.Regular.
            m_ItemSize = m_DefaultItemSize;
            m_FontColor = m_DefaultFontColor;
            m_BulletSize = m_DefaultBulletSize;
            // 20 is also the default assumed by ShouldSerializeBulletPlaceWidth and
            // ResetBulletPlaceWidth, so change all three together.
            m_BulletPlaceWidth = 20;
            if (m_Margins != null)
            {
                m_Margins.Left = m_DefaultMargins.Left;
                m_Margins.Top = m_DefaultMargins.Top;
                m_Margins.Right = m_DefaultMargins.Right;
                m_Margins.Bottom = m_DefaultMargins.Bottom;
                // The handler is attached after the values are copied, so the copying cannot reach
                // RecreateShapes.
                m_Margins.PropertyChanged += new PropertyChangedEventHandler(m_Margins_PropertyChanged);
            }

            CreateDesignTimeChart();
            // This runs even if the sample chart already built items, so construction always ends
            // with a list that matches DataSeries, or an empty list when there is none.
            RecreateShapes();
        }

        public TLegendPanel(DataSeriesCollection aDataSeries)
            : this()
        {
            // Assigning after this() replaces any sample series the default constructor attached,
            // but the sample chart stays set as LineChart.
            this.DataSeries = aDataSeries;
        }

        public override Color BackColor
        {
            get
            {
                return base.BackColor;
            }
            set
            {
                if (!base.BackColor.Equals(value))
                {
                    base.BackColor = value;
                    // Only a real change repaints the background.
                    RedrawBackground();
                }
            }
        }

        /// <summary>
        /// Отрисовка фона
        /// </summary>
        /// <param name="gxBack"></param>
        protected override void DrawBackGround(Graphics gxBack)
        {
                // An empty or transparent BackColor leaves the buffer uncleared.
                if(!BackColor.IsEmpty)
                    if (!BackColor.Equals(Color.Transparent))
            gxBack.Clear(BackColor);
        }

        /// <summary>
        /// Отрисовка элементов легенды
        /// </summary>
        /// <param name="gxOff"></param>
        protected override void Draw(Graphics gxOff)
        {
            // Layout happens at paint time and uses the current control size.
            Render(gxOff, this.Size);
        }

        /// <summary>
        /// Создает образец линейной диаграммы с тремя сериями для отображения в дизайнере формы
        /// </summary>
        private void CreateDesignTimeChart()
        {
            // IsDesignTime is true on every platform except Windows CE, so outside Windows CE
            // every new panel gets this three-series sample.
            if (IsDesignTime() && LineChart == null)
            {
                LineChart temp_LineChart = new LineChart();
                DataSeries ch = new DataSeries();
                ch.Color = Color.Blue;
                ch.Name = "Series1";

                DataSeries ch2 = new DataSeries();
                ch2.Color = Color.Red;
                ch2.Name = "Series2";

                DataSeries ch3 = new DataSeries();
                ch3.Color = Color.Green;
                ch3.Name = "Series3";

                temp_LineChart.ChartData = new DataSeriesCollection();
                temp_LineChart.ChartData.Add(ch);
                temp_LineChart.ChartData.Add(ch2);
                temp_LineChart.ChartData.Add(ch3);

                // Going through the setter subscribes to the sample chart and pulls its ChartData
                // into DataSeries.
                this.LineChart = temp_LineChart;
            }
        }

        /// <summary>
        /// Возвращает true, если код выполняется не на устройстве Windows CE
        /// </summary>
        private bool IsDesignTime()
        {
            return (System.Environment.OSVersion.Platform != PlatformID.WinCE);
        }

        protected override void Dispose(bool disposing)
        {
            // Assigning null goes through the Font setter, which also rebuilds the items with a
            // null font.
            if (disposing && this.Font != null)
            {
                this.Font.Dispose();
                this.Font = null;
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Properties

        /// <summary>
        /// Отступы от краев графика - внутренняя рамка
        /// </summary>
        public Margins Margins
        {
            get
            {
                return (m_Margins);
            }
        }

        protected virtual bool ShouldSerializeMargins()
        {
            // Serialized only when some side differs from the all-zero defaults.
            return (Margins.Top != m_DefaultMargins.Top ||
                Margins.Bottom != m_DefaultMargins.Bottom ||
                Margins.Left != m_DefaultMargins.Left ||
                Margins.Right != m_DefaultMargins.Right);
        }

        protected virtual void ResetMargins()
        {
            // Values are copied into the existing Margins instead of replacing it, so the
            // subscribed handler stays attached.
            m_Margins.Left = m_DefaultMargins.Left;
            m_Margins.Top = m_DefaultMargins.Top;
            m_Margins.Right = m_DefaultMargins.Right;
            m_Margins.Bottom = m_DefaultMargins.Bottom;
        }


        /// <summary>
        /// Линейная диаграмма, к которой принадлежит данный объект.
        /// </summary>
        public LineChart LineChart
        {
            get
            {
                return (m_LineChart);
            }
            set
            {
                if (value != m_LineChart)
                {
                    if (m_LineChart != null)
                    {
                        // Removing with a new delegate works because delegates compare equal by
                        // target and method.
                        m_LineChart.PropertyChanged -= new PropertyChangedEventHandler(m_LineChart_PropertyChanged);
                    }
                    m_LineChart = value;
                    if (value != null)
                    {
                        m_LineChart.PropertyChanged += new PropertyChangedEventHandler(m_LineChart_PropertyChanged);
                        // The DataSeries setter rebuilds items only when the collection reference
                        // actually changes; the RedrawForeground call below runs either way.
                        this.DataSeries = value.ChartData;
                    }
                    else
                    {
                        this.DataSeries = null;
                    }
                    RedrawForeground();
                }
            }
        }

        protected virtual bool ShouldSerializeLineChart()
        {
            return (LineChart != null);
        }
        /// <summary>
        /// Получает или задает ширину ячейки для понятности. Измеряется в пикселях.
        /// </summary>
        public int BulletPlaceWidth
        {
            get
            {
                return (m_BulletPlaceWidth);
            }
            set
            {
                if (value != m_BulletPlaceWidth)
                {
                    m_BulletPlaceWidth = value;
                    RecreateShapes();
                }
            }
        }

        protected virtual bool ShouldSerializeBulletPlaceWidth()
        {
            // This is the same literal as the constructor default.
            return (BulletPlaceWidth != 20);
        }

        protected virtual void ResetBulletPlaceWidth()
        {
            BulletPlaceWidth = 20;
        }

        /// <summary>
        /// Получает или устанавливает габариты итема
        /// </summary>
        public Size ItemSize
        {
            get
            {
                return (m_ItemSize);
            }
            set
            {
                // Each legend item is created with this size, so a change needs a full rebuild.
                if (value != m_ItemSize)
                {
                    m_ItemSize = value;
                    RecreateShapes();
                }
            }
        }

        protected virtual bool ShouldSerializeItemSize()
        {
            return (ItemSize != m_DefaultItemSize);
        }

        protected virtual void ResetItemSize()
        {
            ItemSize = m_DefaultItemSize;
        }



        /// <summary>
        /// Устанавливает или задает размер стандартного маркера,
        /// отображаемого рядом с названием линии.
        /// </summary>
        public Size BulletSize
        {
            set
            {
                // The marker size affects only the rectangle fallback marker built in
                // RecreateShapes.
                if (value != m_BulletSize)
                {
                    m_BulletSize = value;
                    RecreateShapes();
                }
            }
            get
            {
                return (m_BulletSize);
            }
        }

        protected virtual bool ShouldSerializeBulletSize()
        {
            return (BulletSize != m_DefaultBulletSize);
        }

        protected virtual void ResetBulletSize()
        {
            BulletSize = m_DefaultBulletSize;
        }


        /// <summary>
        /// Устанавливает или задает цвет шрифта текста легенды.
        /// </summary>
        public Color FontColor
        {
            get
            {
                return m_FontColor;
            }
            set
            {
                if (m_FontColor != value)
                {
                    // The font colour is fixed into each item at creation, so a change rebuilds
                    // the items.
                    m_FontColor = value;
                    RecreateShapes();
                }
            }
        }

        protected virtual bool ShouldSerializeFontColor()
        {
            return (FontColor != m_DefaultFontColor);
        }

        protected virtual void ResetFontColor()
        {
            FontColor = m_DefaultFontColor;
        }


        /// <summary>
        /// Устанавливает или задает шрифт для обозначения Легенды и для надписи легенды.
        /// </summary>
        public override Font Font
        {
            get
            {
                return (m_Font);
            }
            set
            {
                // There are three cases: with no current font the value is stored as it is; null
                // disposes the current font and clears it; a different name, size or style
                // disposes the current font and stores the new one. A font matching the current
                // one in those three is not stored, and the caller keeps ownership of it.
                if (m_Font == null)
                {
                    m_Font = value;
                    RecreateShapes();
                }
                else if (value == null)
                {
                    m_Font.Dispose();
                    m_Font = value;
                    RecreateShapes();
                }
                else if (m_Font.Name != value.Name || m_Font.Size != value.Size || m_Font.Style != value.Style)
                {
                    m_Font.Dispose();
                    m_Font = null;
                    m_Font = value;
                    RecreateShapes();
                }
            }
        }

        protected virtual bool ShouldSerializeFont()
        {
            Font currentFont = this.Font;
            // Compares against the same family, 10-point size and style that the constructor and
            // ResetFont use.
            if (currentFont.Name != DefaultValue.Font_FamilyName)
            {
                return (true);
            }
            if (currentFont.Size != 10f)
            {
                return (true);
            }
            if (currentFont.Style != m_DefaultFontStyle)
            {
                return (true);

            }
            return false;
        }

        public virtual void ResetFont()
        {
            // This goes through the setter, so the current font is disposed only if the new one
            // differs in name, size or style.
            this.Font = new Font(DefaultValue.Font_FamilyName, 10f, m_DefaultFontStyle);
        }

        /// <summary>
        /// Устанавливет и задает коллекцию всех данных типа DataSeries
        /// </summary>
        public DataSeriesCollection DataSeries
        {
            get
            {
                return (myDataSeries);
            }
            set
            {
                // Reference comparison, so assigning the same collection again does not rebuild.
                if (myDataSeries != value)
                {
                    // Убираем обработчик события "Свойство изменилось" у пред.объекта
                    if (myDataSeries != null)
                    {
                        myDataSeries.PropertyChanged -= new PropertyChangedEventHandler(myDataSeries_PropertyChanged);
                    }
                    // <<
                    myDataSeries = value;
                    // >>
                    if (myDataSeries != null)
                    {
                        // Ставим обработчик события "Свойство изменилось" на новый объект
                        myDataSeries.PropertyChanged += new PropertyChangedEventHandler(myDataSeries_PropertyChanged);
                    }
                    RecreateShapes();
                }
            }
        }

        #endregion

        #region  Отрисовка Легенды

        private void Render(Graphics gx, Size aSize)
        {
            // The clip and the layout rectangle cover the same margin-inset area; for example, a
            // 200x50 control with margins of 5 gives (5,5) with 190 by 40.
            gx.Clip = new System.Drawing.Region(new Rectangle(Margins.Left, Margins.Top, aSize.Width - Margins.Left - Margins.Right, aSize.Height - Margins.Top - Margins.Bottom));
            if (m_lstShapes != null && m_lstShapes.Count > 0)
            {               
                // Layout repeats on every paint and overwrites each item's Bounds, so a resize
                // reflows the items without rebuilding them.
                m_lstShapes.WrapItems(new Rectangle(Margins.Left, Margins.Top, aSize.Width - Margins.Left - Margins.Right, aSize.Height - Margins.Top - Margins.Bottom));
                m_lstShapes.Render(gx);
            }
            // ResetClip leaves the Graphics unclipped for later drawing on the same buffer.
            gx.ResetClip();
        }

        #endregion

        private void myDataSeries_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            RecreateShapes();
        }

        void m_Margins_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            RecreateShapes();
        }

        private void RecreateShapes()
        {
            // A null or empty collection empties the list but still triggers the redraw below.
            if (this.DataSeries != null && this.DataSeries.Count > 0)
            {
                m_lstShapes.Clear();
                foreach (DataSeries ds in this.DataSeries)
                {
                    LegendItemShape shapeItem = new LegendItemShape(this.ItemSize, this.BulletPlaceWidth, this.Font, this.FontColor, ds.Color, ds.Name);
                    // The series' own marker is used only when a chart is attached, the chart
                    // shows bullets and the series has a marker; otherwise a rectangle of
                    // BulletSize at the origin, coloured like the series, is used.
                    if (this.LineChart != null && this.LineChart.BulletsVisible && ds.Bullet != null)
                    {
                        // Если маркеры включены, используем маркер серии
                        shapeItem.Bullet = ds.Bullet;
                    }
                    else
                    {
                        //иначе рисуем квадратик цвета серии.
                        shapeItem.Bullet = new BulletRectangleShape();
                        shapeItem.Bullet.Bounds = new Rectangle(0, 0, this.BulletSize.Width, this.BulletSize.Height);
                        shapeItem.Bullet.ShapeColor = ds.Color;
                    }
                    m_lstShapes.Add(shapeItem);
                }
            }
            else
            {
                m_lstShapes.Clear();
            }
            // Runs after every rebuild, including the empty case.
            RedrawForeground();
        }

        void m_LineChart_PropertyChanged(object sender, EventArgs e)
        {
            // Any chart property change rebuilds the items; for example, toggling BulletsVisible
            // switches between series markers and rectangles.
            RecreateShapes();
        }
    }
}
