/*
 * Holds the chart's data series in a CollectionBase list and keeps each series wired to the
 * collection and to the attached chart. Insert, remove and clear each run as a pair of
 * CollectionBase hooks. While a LineChart's lock is known, the first hook of each pair enters that
 * lock and the matching Complete hook leaves it in a finally block, so list edits and code holding
 * the same lock do not overlap. Each inserted series is subscribed to, is linked to the chart and
 * gets the bullet shape least used so far. Change events from any series come back out as the
 * collection's own PropertyChanged.
 */
namespace EvreRex.LineChart
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.ComponentModel;

    public class DataSeriesCollection : CollectionBase, INotifyPropertyChanged
    {
        /// <summary>
        /// The chart given by SetCurrentChart; it is handed to each series as the series is
        /// inserted or set.
        /// </summary>
        private ChartBase currentChart;
        /// <summary>
        /// Drawing lock read from an attached LineChart. It is null while none is attached, and the
        /// hooks then skip locking.
        /// </summary>
        private object m_DrawingExclusiveLock;

        public event PropertyChangedEventHandler PropertyChanged;

        public DataSeriesCollection()
        {
        }

        public DataSeries this[int index]
        {
            // An out-of-range index returns null instead of throwing.
            get
            {
                if ((index >= 0) && (index < base.List.Count))
                {
                    return (DataSeries) base.List[index];
                }
                return null;
            }
            set
            {
                // A negative index is ignored, but an index at or past Count reaches the list and
                // throws. The lock object is null until a LineChart is attached, and the list's own
                // sync root is locked instead.
                if ((index >= 0) && (base.List[index] != value))
                {
                    lock (this.m_DrawingExclusiveLock ?? base.List.SyncRoot)
                    {
                        // The outgoing series is unsubscribed and unlinked from the chart before
                        // the new one takes its slot, so it stops forwarding changes to this
                        // collection.
                        if (base.List[index] != null)
                        {
                            (base.List[index] as DataSeries).PropertyChanged -= new PropertyChangedEventHandler(this.HandlePropertyChanged);
                            (base.List[index] as DataSeries).SetAssociatedChartBase(null);
                        }
                        base.List[index] = (DataSeries) value;
                        if (base.List[index] != null)
                        {
                            (base.List[index] as DataSeries).PropertyChanged += new PropertyChangedEventHandler(this.HandlePropertyChanged);
                            (base.List[index] as DataSeries).SetAssociatedChartBase(this.GetCurrentChart());
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Goes through CollectionBase.List, so OnValidate rejects null and the OnInsert and
        /// OnInsertComplete hooks run; returns the index of the new item.
        /// </summary>
        public int Add(DataSeries aValue)
        {
            return base.List.Add(aValue);
        }

        /// <summary>
        /// Counts how many existing series use each of the seven shapes and returns the one with
        /// the lowest count. The strict &lt; keeps the first enumerated shape among ties. Every
        /// count is below int.MaxValue, so the first entry always replaces the Triangle start
        /// value. Example: existing shapes Circle, Circle, Diamond leave Plus, Square, Star,
        /// Triangle and X at zero, and the first of these enumerated is returned.
        /// </summary>
        private ChartBullet GetFirstNotUsedBullet()
        {
            Dictionary<ChartBullet, int> dictionary = new Dictionary<ChartBullet, int> {
                { ChartBullet.Circle, 0 },
                { ChartBullet.Diamond, 0 },
                { ChartBullet.Plus, 0 },
                { ChartBullet.Square, 0 },
                { ChartBullet.Star, 0 },
                { ChartBullet.Triangle, 0 },
                { ChartBullet.X, 0 }
            };
            int minCount = 0x7fffffff;
            ChartBullet leastUsed = ChartBullet.Triangle;
            // Only series already in the list are counted, because OnInsert calls this before the
            // new series is stored.
            foreach (DataSeries series in this)
            {
                Dictionary<ChartBullet, int> target = dictionary;
                Dictionary<ChartBullet, int> source = dictionary;
                ChartBullet bulletShapeType = series.BulletShapeType;
                ChartBullet bullet = bulletShapeType;
                target[bulletShapeType] = source[bullet] + 1;
            }
            foreach (KeyValuePair<ChartBullet, int> pair in dictionary)
            {
                if (pair.Value < minCount)
                {
                    minCount = pair.Value;
                    leastUsed = pair.Key;
                }
            }
            return leastUsed;
        }

        public int IndexOf(DataSeries aValue)
        {
            return base.List.IndexOf(aValue);
        }

        internal ChartBase GetCurrentChart()
        {
            return this.currentChart;
        }

        /// <summary>
        /// Reads LineChart's private drawing lock by reflection, so these hooks lock the chart's
        /// own monitor. If the field is not found the previous lock stays; any other chart, or
        /// null, clears it. Series already in the list keep their old chart link; only series
        /// inserted or set afterwards receive the new chart.
        /// </summary>
        internal void SetCurrentChart(ChartBase aCurrentChart)
        {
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
            // The lock entered here is left in OnClearComplete. Every series is unsubscribed and
            // unlinked before the list empties.
            if (this.m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(this.m_DrawingExclusiveLock);
            }

            foreach (DataSeries series in this)
            {
                if (series != null)
                {
                    series.PropertyChanged -= new PropertyChangedEventHandler(this.HandlePropertyChanged);
                    series.SetAssociatedChartBase(null);
                }
            }
            base.OnClear();
        }

        protected override void OnClearComplete()
        {
            try
            {
                base.OnClearComplete();
                // Count is raised even when the collection was already empty.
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

        protected override void OnInsert(int index, object value)
        {
            // The lock entered here is released in OnInsertComplete's finally block. Any bullet
            // shape set on the series before Add is overwritten just below.
            if (this.m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(this.m_DrawingExclusiveLock);
            }
            // Each new series takes the bullet shape the series already present use least.
            (value as DataSeries).BulletShapeType = this.GetFirstNotUsedBullet();
            base.OnInsert(index, value);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            try
            {
                // The series is subscribed and linked to the chart only once it sits in the list,
                // and Count follows the base hook.
                if (base.List[index] != null)
                {
                    (base.List[index] as DataSeries).PropertyChanged += new PropertyChangedEventHandler(this.HandlePropertyChanged);
                    (base.List[index] as DataSeries).SetAssociatedChartBase(this.currentChart);
                }
                base.OnInsertComplete(index, value);
                this.OnPropertyChanged("Count");
                // The visible items cache is refreshed only while a chart is attached.
                if (this.currentChart != null)
                {
                    this.currentChart.UpdateVisibleItemsCache();
                }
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
            // Unsubscribing stops the removed series from raising events through this collection.
            // Its chart link is cleared only when the attached chart is a LineChart.
            if (base.List[index] != null)
            {
                (base.List[index] as DataSeries).PropertyChanged -= new PropertyChangedEventHandler(this.HandlePropertyChanged);
                if (this.currentChart is LineChart)
                {
                    (base.List[index] as DataSeries).SetAssociatedChartBase(null);
                }
            }
            base.OnRemove(index, value);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            try
            {
                // Here Count is raised before the base hook, the reverse of the insert order.
                this.OnPropertyChanged("Count");
                base.OnRemoveComplete(index, value);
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
            // Re-raises a series' change under the same property name with the collection as
            // sender, so one subscriber hears about every series.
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
