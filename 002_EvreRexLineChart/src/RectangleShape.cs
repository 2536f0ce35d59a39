/*
 * Draws a filled rectangle whose Rectangle is positioned relative to the inherited Bounds and
 * painted in ShapeColor.
 */
using System.Drawing;
using System.ComponentModel;

namespace EvreRex.LineChart
{
    /// <summary>
    /// 有边框矩形
    /// </summary>
    public class RectangleShape : Shape
    {
        #region constructor...
        /// <summary>
        /// 初始化<see cref="RectangleShape"/>一个新实例
        /// </summary>
        public RectangleShape()
        {
            m_rectangle = Rectangle.Empty;
        }

        /// <summary>
        /// 初始化<see cref="RectangleShape"/>一个新实例
        /// </summary>
        /// <param name="aBounds">有边框矩形相对于其容器的边界</param>
        /// <param name="aRectangle">边界的值</param>
        /// <param name="aShapeColor">形状颜色</param>
        public RectangleShape(Rectangle aBounds, Rectangle aRectangle, Color aShapeColor)
            : this()
        {
            ShapeColor = aShapeColor;
            Bounds = aBounds;
            m_rectangle = aRectangle;
        }
        #endregion

        #region data...
        private Rectangle m_rectangle;
        /// <summary>
        /// 获取或矩形设置
        /// </summary>
        public Rectangle Rectangle
        {
            get
            {
                return m_rectangle;
            }
            set
            {
                // A change event is raised only when the rectangle actually differs.
                if (m_rectangle != value)
                {
                    m_rectangle = value;
                    OnPropertyChanged(new PropertyChangedEventArgs("Rectangle"));
                }
            }
        }
        #endregion

        #region method...
        /// <summary>
        /// 绘制一个矩形
        /// </summary>
        /// <param name="g">要绘图的Graphics</param>
        public override void Draw(Graphics g)
        {
            // An empty rectangle, which is what the parameterless constructor leaves, draws
            // nothing.
            if (Rectangle == Rectangle.Empty)
                return;

            SolidBrush b = new SolidBrush(ShapeColor);
            // Rectangle's position is an offset from Bounds: Bounds at (10,10) with Rectangle
            // (5,5,20,20) fills (15,15,20,20).
            Rectangle rect = new Rectangle(Bounds.X + Rectangle.X, Bounds.Y + Rectangle.Y, Rectangle.Width, Rectangle.Height);
            g.FillRectangle(b, rect);
            // The brush is created for each call and released once the fill is done.
            b.Dispose();
        }
        #endregion
    }
}
