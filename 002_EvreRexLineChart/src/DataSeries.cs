using System.ComponentModel;
using System.Drawing;

namespace EvreRex.LineChart
{
    /// <summary>
    /// One line of a <see cref="LineChart"/>: its points, name, colour, bullet shape and the Y axis
    /// it is drawn against.
    /// </summary>
    public class DataSeries : INotifyPropertyChanged
    {
        private readonly DataItemCollection m_DataItems = new DataItemCollection();
        private string m_sName = string.Empty;
        private Color m_Color = Color.Blue;
        private bool m_bVisible = true;
        private ChartBullet m_BulletShapeType = ChartBullet.Point;
        private YAxis m_YAxis;
        private ChartBase m_ChartBase;

        /// <summary>
        /// Occurs when a property of the series has changed.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Gets the points of the series.
        /// </summary>
        public DataItemCollection DataItems
        {
            get { return m_DataItems; }
        }

        /// <summary>
        /// Gets or sets the name shown in the legend.
        /// </summary>
        public string Name
        {
            get { return m_sName; }
            set { if (m_sName != value) { m_sName = value; OnPropertyChanged("Name"); } }
        }

        /// <summary>
        /// Gets or sets the colour of the line and its bullets.
        /// </summary>
        public Color Color
        {
            get { return m_Color; }
            set { if (m_Color != value) { m_Color = value; OnPropertyChanged("Color"); } }
        }

        /// <summary>
        /// Gets or sets whether the series is drawn.
        /// </summary>
        public bool Visible
        {
            get { return m_bVisible; }
            set { if (m_bVisible != value) { m_bVisible = value; OnPropertyChanged("Visible"); } }
        }

        /// <summary>
        /// Gets the shape drawn at each point when the chart shows bullets; the chart's
        /// <see cref="DataSeriesCollection"/> gives it when the series is added.
        /// </summary>
        public ChartBullet BulletShapeType
        {
            get { return m_BulletShapeType; }
            internal set { if (m_BulletShapeType != value) { m_BulletShapeType = value; OnPropertyChanged("BulletShapeType"); } }
        }

        /// <summary>
        /// Gets or sets the Y axis the series is drawn against; null means the chart's first Y axis.
        /// </summary>
        public YAxis YAxis
        {
            get { return m_YAxis; }
            set { if (m_YAxis != value) { m_YAxis = value; OnPropertyChanged("YAxis"); } }
        }

        /// <summary>
        /// Gets a new 8 by 8 bullet of <see cref="BulletShapeType"/> in the series colour, or null for
        /// a shape that has no bullet class (Triangle, X).
        /// </summary>
        public Shape Bullet
        {
            get
            {
                Shape bullet;
                switch (m_BulletShapeType)
                {
                    case ChartBullet.Point: bullet = new BulletRectangleShape(); break;
                    case ChartBullet.Square: bullet = new BulletSquareShape(); break;
                    case ChartBullet.Circle: bullet = new BulletCircleShape(); break;
                    case ChartBullet.Diamond: bullet = new BulletDiamondShape(); break;
                    case ChartBullet.Plus: bullet = new BulletPlusShape(); break;
                    case ChartBullet.Star: bullet = new BulletStarShape(); break;
                    default: return null;
                }
                bullet.Bounds = new Rectangle(0, 0, 8, 8);
                bullet.ShapeColor = m_Color;
                return bullet;
            }
        }

        /// <summary>
        /// Sets the chart the series belongs to.
        /// </summary>
        internal void SetAssociatedChartBase(ChartBase chartBase)
        {
            m_ChartBase = chartBase;
        }

        /// <summary>
        /// Raises <see cref="PropertyChanged"/>.
        /// </summary>
        protected virtual void OnPropertyChanged(string sPropertyName)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(sPropertyName));
        }
    }
}
