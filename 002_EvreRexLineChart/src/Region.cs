/*
 * Base class for a named value span on a chart axis that also carries display text, colours, font
 * and alignment. Each public setter changes its field only on a real change and raises
 * PropertyChanged, which RegionCollection relays to its own listeners. While doing so it holds the
 * owning LineChart's drawing lock, if one has been picked up through Parent. The region owns its
 * Font: replacing the font or calling Dispose releases the old one. Clone builds the copy through
 * the subclass's CreateInstance and gives it its own font.
 */
using System;
using System.Drawing;
using System.ComponentModel;

using EvreRex.Common.Layout;

namespace EvreRex.LineChart
{
    /// <summary>
    /// 地区，表示<see cref="RegionCollection"/>集合成员。
    /// </summary>
    public abstract class Region : INotifyPropertyChanged, ICloneable, IDisposable
    {
        #region 构造函数...
        /// <summary>
        /// 区域名称
        /// </summary>
        /// <param name="Name">Name of the region 该区的名称</param>
        public Region(string Name)
            : this()
        {
            // Name is stored directly, without the lock or a change event.
            m_strName = Name;
        }

        /// <summary>
        /// 初始化一个新的<see cref="Region"/>类的实例。
        /// </summary>
        public Region()
        {
            // This default, Arial 8 regular, is what ShouldSerializeFont compares against and what
            // ResetFont recreates.
            Font = new Font("Arial", 8f, FontStyle.Regular);
        }
        #endregion

        #region 数据...
        private Font m_Font;
        /// <summary>
        /// Protected, so subclasses can read or set the span without going through StartValue and
        /// EndValue.
        /// </summary>
        protected object m_RegionStart;
        protected object m_RegionEnd;
        private string m_strName;
        private ChartBase m_Parent;
        /// <summary>
        /// 绘图互斥锁对象
        /// </summary>
        protected object m_DrawingExclusiveLock;
        private string m_strText = String.Empty;
        private Color m_BackColor = ChartDefaults.DEFAULT_BACK_COLOR;
        private Color m_ForeColor = ChartDefaults.DEFAULT_FORE_COLOR;
        private Alignment m_Alignment = Alignment.LowerRight;

        /// <summary>
        /// 获取或设置元素是否有名字
        /// </summary>
        /// <value>元素的名称</value>
        public string Name
        {
            get
            {
                return m_strName;
            }
            set
            {
                if (m_strName != value)
                {
                    // Monitor locks are re-entrant, so a change made on a thread that already
                    // holds the chart's lock does not block.
                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

                    try
                    {
                        m_strName = value;
                        // Raised while the lock is still held, so handlers such as
                        // RegionCollection's relay run inside it.
                        OnPropertyChanged("Name");
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="Name"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeName()
        {
            // Both null and empty names count as unset.
            return (Name != null) && (Name != string.Empty);
        }

        /// <summary>
        /// 获取或设置在元素中显示的文本。
        /// </summary>
        /// <value>文本显示内。</value>
        public virtual string Text
        {
            get
            {
                return m_strText;
            }
            set
            {
                if (m_strText != value)
                {
                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

                    try
                    {
                        m_strText = value;
                        OnPropertyChanged("Text");
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="Text"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeText()
        {
            return (Text != string.Empty);
        }
        /// <summary>
        /// 将<see cref="Text"/>为默认值。
        /// </summary>
        protected virtual void ResetText()
        {
            // Goes through the setter, so a reset raises Text only when the text was not already
            // empty.
            Text = string.Empty;
        }

        /// <summary>
        /// 获取或设置颜色的元素。
        /// </summary>
        public virtual Color BackColor
        {
            get
            {
                return m_BackColor;
            }
            set
            {
                if (m_BackColor != value)
                {
                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

                    try
                    {
                        m_BackColor = value;
                        OnPropertyChanged("BackColor");
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="BackColor"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeBackColor()
        {
            // The ChartDefaults colour serves both as the initial field value and as the reference
            // for serialization and reset.
            return (BackColor != ChartDefaults.DEFAULT_BACK_COLOR);
        }
        /// <summary>
        /// 重新<see cref="BackColor"/>属性默认值。
        /// </summary>
        protected virtual void ResetBackColor()
        {
            BackColor = ChartDefaults.DEFAULT_BACK_COLOR;
        }

        /// <summary>
        /// 获取或设置字体颜色的文本。
        /// </summary>
        public virtual Color ForeColor
        {
            get
            {
                return m_ForeColor;
            }
            set
            {
                if (m_ForeColor != value)
                {
                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

                    try
                    {
                        m_ForeColor = value;
                        OnPropertyChanged("ForeColor");
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="ForeColor"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeForeColor()
        {
            return (ForeColor != ChartDefaults.DEFAULT_FORE_COLOR);
        }
        /// <summary>
        /// 将<see cref="ForeColor"/>为默认值。
        /// </summary>
        protected virtual void ResetForeColor()
        {
            ForeColor = ChartDefaults.DEFAULT_FORE_COLOR;
        }

        /// <summary>
        /// 获取或设置字体类型。
        /// </summary>
        public virtual Font Font
        {
            get
            {
                return m_Font;
            }
            set
            {
                // Only a different font object counts as a change. The old font is disposed before
                // the new one is stored, so a font passed in becomes owned by the region and the
                // replaced font must not be used again.
                if (!ReferenceEquals(m_Font, value))
                {
                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

                    try
                    {
                        if (m_Font != null)
                            m_Font.Dispose();
                        m_Font = value;
                        OnPropertyChanged("Font");
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="Font"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeFont()
        {
            // Only name, size and style are compared with the Arial 8 regular default; other font
            // settings do not affect serialization.
            Font font = Font;

            if (font.Name != "Arial")
                return true;

            if (font.Size != 8f)
                return true;

            if (font.Style != FontStyle.Regular)
                return true;

            return false;
        }
        /// <summary>
        /// 将<see cref="Font"/>为默认值。
        /// </summary>
        protected virtual void ResetFont()
        {
            // A fresh font is created, because the setter disposes the current one.
            Font = new Font("Arial", 8f, FontStyle.Regular);
        }

        /// <summary>
        /// 获取或设置对齐类型
        /// </summary>
        /// <value>对齐方式，在<see cref="Alignment"/>预定义设置。</value>
        public virtual Alignment Alignment
        {
            get
            {
                return m_Alignment;
            }
            set
            {
                if (m_Alignment != value)
                {
                    if (m_DrawingExclusiveLock != null)
                        System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

                    try
                    {
                        m_Alignment = value;
                        OnPropertyChanged("Alignment");
                    }
                    finally
                    {
                        if (m_DrawingExclusiveLock != null)
                            System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                    }
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="Alignment"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeAlignment()
        {
            return (Alignment != Alignment.LowerRight);
        }
        /// <summary>
        /// 将<see cref="Alignment"/>为默认值。
        /// </summary>
        protected virtual void ResetAlignment()
        {
            Alignment = Alignment.LowerRight;
        }

        /// <summary>
        /// 获取或设置对象的容器对象。
        /// </summary>
        /// <value>该<see cref="ChartBase"/>这个区域属于它。</value>
        internal virtual ChartBase Parent
        {
            get
            {
                return m_Parent;
            }
            set
            {
                if (m_Parent != value)
                {
                    m_Parent = value;
                    // Only a LineChart parent supplies a lock. It is read from the chart's
                    // non-public m_DrawingExclusiveLock field by reflection, so the region and the
                    // chart lock on the same object.
                    if (m_Parent is LineChart)
                    {
                        System.Reflection.FieldInfo fieldInfo = typeof(LineChart).GetField("m_DrawingExclusiveLock", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
             

                        if (fieldInfo != null)
                            m_DrawingExclusiveLock = fieldInfo.GetValue(m_Parent);
                    }
                    else
                    {
                        // Any other parent, or none, leaves the region without a lock.
                        m_DrawingExclusiveLock = null;
                    }
                }
            }
        }

        /// <summary>
        /// 获取或设置开始值的X轴的区域
        /// </summary>
        internal virtual object StartValue
        {
            get
            {
                return m_RegionStart;
            }
            set
            {
                // This compares object references, so two boxed copies of the same number differ
                // and the field is simply replaced. StartValue and EndValue raise no change event
                // and take no lock. LogarithmicYAxisFloat.SelectRegion unboxes them as float, so
                // on that axis they must hold boxed floats.
                if (m_RegionStart != value)
                {
                    m_RegionStart = value;
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="StartValue"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeStartValue()
        {
            return !(StartValue == null);
        }
        /// <summary>
        /// 将<see cref="StartValue"/>为默认值。
        /// </summary>
        protected virtual void ResetStartValue()
        {
            StartValue = null;
        }

        /// <summary>
        /// 获取或设置设置区域的X轴坐标的结束值
        /// </summary>
        internal virtual object EndValue
        {
            get
            {
                return m_RegionEnd;
            }
            set
            {
                if (m_RegionEnd != value)
                {
                    m_RegionEnd = value;
                }
            }
        }
        /// <summary>
        /// 返回一个<c> true </ c>如果<see cref="EndValue"/>属性需要被序列化。
        /// </summary>
        /// <returns></returns>
        protected virtual bool ShouldSerializeEndValue()
        {
            return !(EndValue == null);
        }
        /// <summary>
        /// 将<see cref="EndValue"/>为默认值。
        /// </summary>
        protected virtual void ResetEndValue()
        {
            EndValue = null;
        }
        #endregion

        #region 方法...
        /// <summary>
        /// 创建对象的副本，在指定的对象类型。
        /// </summary>
        /// <returns>对象的当前实例的第一维数副本。</returns>
        internal abstract Region CreateInstance();
        #endregion
        #region INotifyPropertyChanged 成员...
        /// <summary>
        /// 中引发，当属性类的<see cref="Region"/>一个属性值发生变化。
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// 财产触发器改变事件，该方法由此开始。
        /// </summary>
        /// <param name="aProperty"> </param>
        protected virtual void OnPropertyChanged(string aProperty)
        {
            // Handlers run synchronously on the calling thread, with this region as the sender.
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(aProperty));
        }
        #endregion
        #region IDisposable 成员...
        /// <summary>
        /// 释放<see cref="Region"/>对象正在使用的所有资源。
        /// </summary>
        public void Dispose()
        {
            // Only the font is released, and Font stays null afterwards until a new one is set.
            if (m_Font != null)
            {
                m_Font.Dispose();
                m_Font = null;
            }
        }
        #endregion
        #region ICloneable 成员

        /// <summary>
        /// 克隆<see cref="Region"/>对象，在指定的对象类型。
        /// </summary>
        /// <returns>对象的当前实例的第一维数副本。</returns>
        public object Clone()
        {
            // CreateInstance supplies the concrete subclass. The clone starts without a Parent, so
            // the setters below run unlocked on it.
            Region regionClone = CreateInstance();
            regionClone.Name = Name;
            regionClone.Text = Text;
            regionClone.BackColor = BackColor;
            regionClone.ForeColor = ForeColor;
            // The font is cloned rather than shared, because each region disposes its own font
            // when it is replaced or disposed.
            regionClone.Font = Font.Clone() as Font;
            // The start and end values are copied as references, not duplicated.
            regionClone.StartValue = StartValue;
            regionClone.EndValue = EndValue;
            regionClone.Alignment = Alignment;
            return regionClone;
        }
        #endregion
    }
}
