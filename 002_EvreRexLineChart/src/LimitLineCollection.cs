/*
 * Keeps the chart's limit lines in a CollectionBase list and passes the attached chart on to each
 * line as it is inserted or set. Giving a line the chart also gives it the chart's drawing lock,
 * so the line's own setters lock the same monitor as these hooks. Each line's PropertyChanged is
 * forwarded as the collection's event. Count is raised after each insert and remove, and after any
 * clear that changes the count.
 */
namespace EvreRex.LineChart
{
    using System;
    using System.Collections;
    using System.ComponentModel;

    /// <summary>
    /// Keeps the limit lines. This follows the same lock-pairing rules as DataSeriesCollection.
    /// </summary>
    public class LimitLineCollection : CollectionBase, INotifyPropertyChanged
    {
        /// <summary>
        /// Count recorded in OnClear and compared in OnClearComplete to decide whether Count
        /// changed.
        /// </summary>
        private int clearCount;
        private ChartBase currentChart;
        private object m_DrawingExclusiveLock;

        public event PropertyChangedEventHandler PropertyChanged;

        public LimitLineCollection()
        {
        }

        public LimitLine this[int index]
        {
            get
            {
                // An out-of-range read returns null.
                if ((index >= 0) && (index < base.List.Count))
                {
                    return (LimitLine) base.List[index];
                }
                return null;
            }
            set
            {
                // A negative index is ignored, while an index at or past Count throws from the
                // list. The outgoing line is detached from the chart, which also drops its lock,
                // before the new line is stored and attached.
                if ((index >= 0) && (base.List[index] != value))
                {
                    lock (this.m_DrawingExclusiveLock ?? new object())
                    {
                        if (base.List[index] != null)
                        {
                            (base.List[index] as LimitLine).PropertyChanged -= new PropertyChangedEventHandler(this.HandlePropertyChanged);
                            (base.List[index] as LimitLine).SetCurrentChart(null);
                        }
                        base.List[index] = (LimitLine) value;
                        if (base.List[index] != null)
                        {
                            (base.List[index] as LimitLine).PropertyChanged += new PropertyChangedEventHandler(this.HandlePropertyChanged);
                            (base.List[index] as LimitLine).SetCurrentChart(this.GetCurrentChart());
                        }
                    }
                }
            }
        }

        public int Add(LimitLine aLimitLine)
        {
            // Runs CollectionBase validation, which rejects null, and the insert hooks; returns
            // the index of the new item.
            return base.List.Add(aLimitLine);
        }

        internal ChartBase GetCurrentChart()
        {
            return this.currentChart;
        }

        internal void SetCurrentChart(ChartBase aCurrentChart)
        {
            // As in LimitLine.SetCurrentChart, the lock comes from LineChart's private field.
            // Lines already held are not re-attached; only lines inserted or set afterwards
            // receive this chart.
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

        protected override void OnClear()
        {
            if (this.m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(this.m_DrawingExclusiveLock);
            }
            // Example: clearing three lines records 3, the list then holds 0, and Count is raised.
            // Clearing an empty collection records 0 and raises nothing.
            this.clearCount = base.Count;
            foreach (LimitLine line in this)
            {
                if (line != null)
                {
                    line.PropertyChanged -= new PropertyChangedEventHandler(this.HandlePropertyChanged);
                    // SetCurrentChart(null) also drops each line's reference to the drawing lock.
                    line.SetCurrentChart(null);
                }
            }
            base.OnClear();
        }

        protected override void OnClearComplete()
        {
            try
            {
                if (base.Count != this.clearCount)
                {
                    this.OnPropertyChanged("Count");
                }
                base.OnClearComplete();
            }
            finally
            {
                if (this.m_DrawingExclusiveLock != null)
                {
                    System.Threading.Monitor.Exit(this.m_DrawingExclusiveLock);
                }
            }
        }

        protected override void OnInsert(int index, object value)
        {
            if (this.m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(this.m_DrawingExclusiveLock);
            }
            // Unlike DataSeriesCollection, nothing on the item is changed before it is stored.
            base.OnInsert(index, value);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            try
            {
                // Attaching the chart here also hands the line the drawing lock for its own
                // setters.
                if (base.List[index] != null)
                {
                    (base.List[index] as LimitLine).PropertyChanged += new PropertyChangedEventHandler(this.HandlePropertyChanged);
                    (base.List[index] as LimitLine).SetCurrentChart(this.GetCurrentChart());
                }
                base.OnInsertComplete(index, value);
                this.OnPropertyChanged("Count");
            }
            finally
            {
                if (this.m_DrawingExclusiveLock != null)
                {
                    System.Threading.Monitor.Exit(this.m_DrawingExclusiveLock);
                }
            }
        }

        protected override void OnRemove(int index, object value)
        {
            if (this.m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(this.m_DrawingExclusiveLock);
            }
            // The removed line is always detached here, whatever kind of chart is attached.
            if (base.List[index] != null)
            {
                (base.List[index] as LimitLine).PropertyChanged -= new PropertyChangedEventHandler(this.HandlePropertyChanged);
                (base.List[index] as LimitLine).SetCurrentChart(null);
            }
            base.OnRemove(index, value);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            try
            {
                base.OnRemoveComplete(index, value);
                this.OnPropertyChanged("Count");
            }
            finally
            {
                if (this.m_DrawingExclusiveLock != null)
                {
                    System.Threading.Monitor.Exit(this.m_DrawingExclusiveLock);
                }
            }
        }

        private void HandlePropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Re-raises a line's change under the same property name with the collection as
            // sender.
            this.OnPropertyChanged(e.PropertyName);
        }

        protected virtual void OnPropertyChanged(string aProperty)
        {
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(aProperty));
            }
        }
    }
}
