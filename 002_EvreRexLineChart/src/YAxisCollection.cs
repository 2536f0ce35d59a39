/*
 * Holds a chart's Y axes and keeps each one tied to the owning chart. Inserting or assigning an
 * axis subscribes to its PropertyChanged and sets its chart base; removing or clearing
 * unsubscribes, disposes and detaches it. The chart's drawing lock, read by reflection in
 * setYAxisParent, is entered in each CollectionBase "before" hook and released in the matching
 * "Complete" hook, so a list change and its follow-up refresh or notification happen under one
 * hold of that lock. Axis property changes are re-raised from the collection under the same
 * property name.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Collections;

namespace EvreRex.LineChart
{
    public class YAxisCollection : CollectionBase, INotifyPropertyChanged
    {
        /// <summary>
        /// The chart that owns these axes; each axis added is attached to it through SetChartBase.
        /// </summary>
        private LineChart parentChart;
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// The same object as the chart's private drawing lock, fetched by reflection; it is null
        /// while there is no parent.
        /// </summary>
        private object m_DrawingExclusiveLock;

        public YAxisCollection()
        { }

        internal LineChart yaxisParent()
        {
            return parentChart;
        }

        /// <summary>
        /// Acts only when the parent actually changes. The lock field is looked up by name on
        /// LineChart; if no such field exists, the previously held lock object stays in place.
        /// </summary>
        internal void setYAxisParent(LineChart aParent)
        {
            if (this.parentChart != aParent)
            {
                this.parentChart = aParent;
                if (this.parentChart != null)
                {
                    System.Reflection.FieldInfo lockField = typeof(LineChart).GetField("m_DrawingExclusiveLock",
                               System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic);
                    if (lockField != null)
                    {
                        m_DrawingExclusiveLock = lockField.GetValue(this.parentChart);
                    }
                }
                else
                {
                    m_DrawingExclusiveLock = null;
                }
            }
        }

        public YAxis this[int index]
        {
            get
            {
                // Out-of-range indexes return null instead of throwing.
                if (index >= 0 && index < List.Count)
                {
                    // List already acts as a collection. 
                    // Just return the item at the corresponding index.
                    return List[index] as YAxis;
                }

                return null;
            }
            set
            {
                // Assigning the axis already stored at that index is a no-op, so that axis stays
                // subscribed and attached.
                if (index >= 0 && List[index] != value)
                {
                    // The old axis is unsubscribed and detached, though not disposed, before the
                    // new one is stored, subscribed and attached, all under the drawing lock.
                    lock (m_DrawingExclusiveLock)
                    {
                        if (List[index] != null)
                        {
                            (List[index] as YAxis).PropertyChanged -= new PropertyChangedEventHandler(this.ItemPropertyChanged);
                            (List[index] as YAxis).SetChartBase(null);
                        }
                        List[index] = value;
                        if (List[index] != null)
                        {
                            (List[index] as YAxis).PropertyChanged += new PropertyChangedEventHandler(this.ItemPropertyChanged);
                            (List[index] as YAxis).SetChartBase(this.yaxisParent());
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Add a new Y-Axis to the list of Y-Axes
        /// </summary>
        public int Add(YAxis aValue)
        {
            // Goes through OnInsert and OnInsertComplete, which attach the axis and refresh the
            // chart; it returns the new index.
            return (List.Add(aValue));
        }

        /// <summary>
        /// Overriding list events
        /// </summary>
        protected override void OnInsert(int index, object value)
        {
            // The lock entered here is released in OnInsertComplete, so it is held across the
            // list's own insert; Monitor is re-entrant, so a thread that already holds it does not
            // block.
            if (m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
            }
            base.OnInsert(index, value);
        }

        protected override void OnInsertComplete(int index, object value)
        {
            try
            {
                // The inserted axis starts forwarding its property changes and is attached to the
                // parent chart before the chart is refreshed.
                if (List[index] != null)
                {
                    (List[index] as YAxis).PropertyChanged += new PropertyChangedEventHandler(this.ItemPropertyChanged);
                    (List[index] as YAxis).SetChartBase(this.yaxisParent());
                }
                base.OnInsertComplete(index, value);

                // parentChart must be set before an insert, otherwise this call throws.
                this.parentChart.Refresh();
            }
            finally
            {
                if (m_DrawingExclusiveLock != null)
                {
                    System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        protected override void OnClear()
        {
            if (m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
            }
            // Every axis is unsubscribed, disposed and detached before the list empties; the lock
            // taken here is released in OnClearComplete.
            foreach (YAxis item in this.List)
            {
                if (item != null)
                {
                    item.PropertyChanged -= new PropertyChangedEventHandler(this.ItemPropertyChanged);
                    item.Dispose();
                    item.SetChartBase(null);
                }
            }
            base.OnClear();
        }

        protected override void OnClearComplete()
        {
            try
            {
                base.OnClearComplete();
                // Listeners receive "Clear" as the property name.
                this.OnPropertyChanged("Clear");
            }
            finally
            {
                if (m_DrawingExclusiveLock != null)
                {
                    System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        protected override void OnRemove(int index, object value)
        {
            if (m_DrawingExclusiveLock != null)
            {
                System.Threading.Monitor.Enter(m_DrawingExclusiveLock);
            }
            // The axis being removed is unsubscribed, disposed and detached while the index still
            // refers to it; the lock is released in OnRemoveComplete.
            if (List[index] != null)
            {
                (List[index] as YAxis).PropertyChanged -= new PropertyChangedEventHandler(this.ItemPropertyChanged);
                (List[index] as YAxis).Dispose();
                (List[index] as YAxis).SetChartBase(null);
            }
            base.OnRemove(index, value);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            try
            {
                // "Remove" is raised before the base completion hook, while the lock is still
                // held.
                this.OnPropertyChanged("Remove");
                base.OnRemoveComplete(index, value);
            }
            finally
            {
                if (m_DrawingExclusiveLock != null)
                {
                    System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                }
            }
        }

        #region INotifyPropertyChanged Members

        private void ItemPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // Re-raises the axis's change with the axis's property name, but with the collection
            // as sender.
            this.OnPropertyChanged(e.PropertyName);
        }

        #endregion

        protected virtual void OnPropertyChanged(string sProperty)
        {
            // Nothing is raised when there are no subscribers.
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(sProperty));
            }
        }
    }
}
