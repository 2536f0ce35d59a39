/*
 * Base for a chart limit line. It holds the value as an object for the typed subclasses, along
 * with drawing settings and label colors, and raises PropertyChanged whenever a setter changes a
 * value. Once SetCurrentChart attaches a LineChart, each setter holds that chart's private drawing
 * lock while it stores the value and notifies, so setters and other code holding the same lock do
 * not run at once. The ShouldSerialize and Reset pairs tell the designer each property's default
 * and restore it through the setter.
 */
namespace EvreRex.LineChart
{
    using System.ComponentModel;
    using System.Drawing;

    public abstract class LimitLine : INotifyPropertyChanged
    {
        /// <summary>
        /// Boxed value used by the subclasses. It stays null until first read or set, and the
        /// subclass getters replace null with their zero value.
        /// </summary>
        private object limitValue;
        private ChartBase currentChart;
        /// <summary>
        /// Protected so the subclasses' LimitValue setters can take the same lock; it is null while
        /// no LineChart is attached.
        /// </summary>
        protected object m_DrawingExclusiveLock;
        /// <summary>
        /// The two label colors have no initializer and start as Color.Empty, unlike Color, Width
        /// and DisplayLabel. Their ShouldSerialize methods therefore return true until the colors
        /// are set to black and white.
        /// </summary>
        private Color labelForegroundColor;
        private Color labelBackgroundColor;
        private Color color = ChartDefaults.DefaultColor;
        private int width = 3;
        private bool displayLabel = true;
        /// <summary>
        /// These are the defaults that the label-color ShouldSerialize and Reset methods compare
        /// against and restore.
        /// </summary>
        private Color defaultLabelForegroundColor = Color.Black;
        private Color defaultLabelBackgroundColor = Color.White;
        public event PropertyChangedEventHandler PropertyChanged;

        protected LimitLine()
        {
        }

        public Color LabelForegroundColor
        {
            get
            {
                return this.labelForegroundColor;
            }
            set
            {
                if (this.labelForegroundColor != value)
                {
                    // The lock is read once, so Exit releases what Enter took even if the line
                    // leaves its chart meanwhile, and the finally releases it when a
                    // PropertyChanged handler throws. The other setters do the same.
                    object drawingLock = this.m_DrawingExclusiveLock;
                    if (drawingLock != null)
                    {
                        System.Threading.Monitor.Enter(drawingLock);
                    }
                    try
                    {
                        this.labelForegroundColor = value;
                        this.OnPropertyChanged("LabelForegroundColor");
                    }
                    finally
                    {
                        if (drawingLock != null)
                        {
                            System.Threading.Monitor.Exit(drawingLock);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Follows the designer's ShouldSerialize naming pattern: the property is written out only
        /// when it differs from its default.
        /// </summary>
        protected virtual bool ShouldSerializeLabelForegroundColor()
        {
            return (this.labelForegroundColor != this.defaultLabelForegroundColor);
        }

        protected virtual void ResetLabelForegroundColor()
        {
            // Going through the setter means the lock and the change notification apply to a reset
            // as well.
            this.LabelForegroundColor = this.defaultLabelForegroundColor;
        }

        public Color LabelBackgroundColor
        {
            get
            {
                return this.labelBackgroundColor;
            }
            set
            {
                if (this.labelBackgroundColor != value)
                {
                    object drawingLock = this.m_DrawingExclusiveLock;
                    if (drawingLock != null)
                    {
                        System.Threading.Monitor.Enter(drawingLock);
                    }
                    try
                    {
                        this.labelBackgroundColor = value;
                        this.OnPropertyChanged("LabelBackgroundColor");
                    }
                    finally
                    {
                        if (drawingLock != null)
                        {
                            System.Threading.Monitor.Exit(drawingLock);
                        }
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeLabelBackgroundColor()
        {
            return (this.labelBackgroundColor != this.defaultLabelBackgroundColor);
        }

        protected virtual void ResetLabelBackgroundColor()
        {
            this.LabelBackgroundColor = this.defaultLabelBackgroundColor;
        }


        
        public virtual Color Color
        {
            get
            {
                return this.color;
            }
            set
            {
                if (this.color != value)
                {
                    object drawingLock = this.m_DrawingExclusiveLock;
                    if (drawingLock != null)
                    {
                        System.Threading.Monitor.Enter(drawingLock);
                    }
                    try
                    {
                        this.color = value;
                        this.OnPropertyChanged("Color");
                    }
                    finally
                    {
                        if (drawingLock != null)
                        {
                            System.Threading.Monitor.Exit(drawingLock);
                        }
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeColor()
        {
            // Uses ChartDefaults.DefaultColor, the same value the field starts with.
            return this.Color != ChartDefaults.DefaultColor;
        }

        protected virtual void ResetColor()
        {
            this.Color = ChartDefaults.DefaultColor;
        }


        public virtual int Width
        {
            get
            {
                return this.width;
            }
            set
            {
                if (this.width != value)
                {
                    object drawingLock = this.m_DrawingExclusiveLock;
                    if (drawingLock != null)
                    {
                        System.Threading.Monitor.Enter(drawingLock);
                    }
                    try
                    {
                        this.width = value;
                        this.OnPropertyChanged("Width");
                    }
                    finally
                    {
                        if (drawingLock != null)
                        {
                            System.Threading.Monitor.Exit(drawingLock);
                        }
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeWidth()
        {
            // 3 matches the field initializer and the width the subclass constructors pass.
            return (this.Width != 3);
        }

        protected virtual void ResetWidth()
        {
            this.Width = 3;
        }

        internal virtual ChartBase GetCurrentChart()
        {
            return this.currentChart;
        }

        internal virtual void SetCurrentChart(ChartBase aCurrentChart)
        {
            // Reads LineChart's private m_DrawingExclusiveLock by reflection, so later setters
            // lock the chart's own monitor. A missing field keeps the previous lock, and any other
            // chart or null clears it. A setter already between Enter and Exit keeps the lock
            // object it read.
            if (this.currentChart != aCurrentChart)
            {
                this.currentChart = aCurrentChart;
                if (this.currentChart is LineChart)
                {
                    System.Reflection.FieldInfo field = typeof(LineChart).GetField("m_DrawingExclusiveLock", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                    if (field != null)
                    {
                        this.m_DrawingExclusiveLock = field.GetValue(this.currentChart);
                    }
                }
                else
                {
                    this.m_DrawingExclusiveLock = null;
                }
            }
        }


        public virtual bool DisplayLabel
        {
            get
            {
                return this.displayLabel;
            }
            set
            {
                if (this.displayLabel != value)
                {
                    object drawingLock = this.m_DrawingExclusiveLock;
                    if (drawingLock != null)
                    {
                        System.Threading.Monitor.Enter(drawingLock);
                    }
                    try
                    {
                        this.displayLabel = value;
                        this.OnPropertyChanged("DisplayLabel");
                    }
                    finally
                    {
                        if (drawingLock != null)
                        {
                            System.Threading.Monitor.Exit(drawingLock);
                        }
                    }
                }
            }
        }

        protected virtual bool ShouldSerializeDisplayLabel()
        {
            // Written out only when false, since true is the default.
            return !this.DisplayLabel;
        }

        protected virtual void ResetDisplayLabel()
        {
            this.DisplayLabel = true;
        }

        internal virtual object GetLimitValue()
        {
            return this.limitValue;
        }

        internal virtual void SetLimitValue(object aValue)
        {
            // object != compares references, so a newly boxed value always counts as different and
            // is stored. No event is raised here; the typed LimitValue setters raise it after
            // calling this.
            if (this.limitValue != aValue)
            {
                this.limitValue = aValue;
            }
        }



        protected virtual void OnPropertyChanged(string aProperty)
        {
            // Called from setters that still hold the drawing lock, so handlers run under that
            // lock.
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(aProperty));
            }
        }
    }
}
