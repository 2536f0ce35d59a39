/*
 * Keeps an axis's regions in a CollectionBase list whose names must be unique, and makes each
 * member share the collection's parent and drawing lock. Insert, remove and clear take the parent
 * LineChart's lock in the CollectionBase before-hook and release it in the matching after-hook.
 * The list change, the member wiring and the "Collection" change event therefore all happen under
 * one lock. Members' own PropertyChanged events are relayed with the collection as sender. Removed
 * or replaced members are unhooked, disposed and detached.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.ComponentModel;

namespace EvreRex.LineChart
{
    /// <summary>
    /// 区域为轴的集合
    /// </summary>
    public class RegionCollection : CollectionBase, INotifyPropertyChanged
    {
        #region 构造函数...
        /// <summary>
        /// 初始化<see cref="RegionCollection"/>一个新实例
        /// </summary>
        public RegionCollection()
            : base()
        {
        }
        #endregion

        #region 数据...
        private ChartBase m_parent;
        /// <summary>
        /// Read from the parent LineChart by reflection in Parent and passed to members through
        /// their own Parent. It is null when there is no LineChart parent.
        /// </summary>
        private object m_DrawingExclusiveLock;

        #region CollectionBase...
        /// <summary>
        /// 获取或设置集合中的指定索引处的元素
        /// </summary>
        /// <param name="index">从零开始的索引位置集合的元素
        /// <remarks>索引应小于<see cref="RegionCollection"/>中Count属性的个数</remarks>
        /// </param>
        /// <returns>在指定的索引位置集合的元素</returns>
        public Region this[int index]
        {
            get
            {
                // An out-of-range index returns null instead of throwing.
                if (index >= 0 && index < List.Count)
                {
                    return (Region)List[index];
                }
                else
                    return null;
            }
            set
            {
                // Only the lower bound is checked here; an index at or past Count makes the List
                // read throw. Assigning the object already at that index does nothing.
                if (index >= 0 && List[index] != value)
                {
                    // Copied to a local so Enter and Exit use the same object even if the field
                    // changes in between.
                    object drawingLock = m_DrawingExclusiveLock;
                    if (drawingLock != null)
                        System.Threading.Monitor.Enter(drawingLock);
                    try
                    {
                        // The outgoing region is unhooked from the relay, has its font disposed,
                        // and loses its parent and lock.
                        if (List[index] != null)
                        {
                            (List[index] as Region).PropertyChanged -= new PropertyChangedEventHandler(Region_PropertyChanged);
                            (List[index] as Region).Dispose();
                            (List[index] as Region).Parent = null;
                        }

                        List[index] = (object)value;

                        // The incoming region is wired like an inserted one: its events are
                        // relayed and it gets this collection's parent.
                        if (List[index] != null)
                        {
                            (List[index] as Region).PropertyChanged += new PropertyChangedEventHandler(Region_PropertyChanged);
                            (List[index] as Region).Parent = Parent;
                        }
                    }
                    finally
                    {
                        if (drawingLock != null)
                            System.Threading.Monitor.Exit(drawingLock);
                    }
                }
            }
        }
        #endregion
        /// <summary>
        /// 获取或设置集合关键的元素的Line
        /// </summary>
        /// <param name="key">键在集合元素
        /// <remarks>修改该数据，会触发<see cref="RegionCollection.PropertyChanged"/>事件。</remarks>
        /// </param>
        /// <returns>在指定的集合元素的关键</returns>
        public Region this[string key]
        {
            get
            {
                Region region = null;
                // Returns the first region whose name equals the key, or null; GetRegionByKey does
                // the same lookup.
                foreach (Region reg in List)
                {
                    if (reg.Name == key)
                    {
                        region = reg;
                        break;
                    }
                }
                return region;
            }
        }
        #endregion

        #region 方法...
        #region CollectionBase...
        /// <summary>
        /// 将对象添加到RegionCollection的末尾
        /// </summary>
        /// <param name="aRegion">要添加到RegionCollection的区域
        /// </param>
        /// <returns>新元素被插入到集合中的位置</returns>
        public int Add(Region aRegion)
        {
            // Runs through OnInsert and OnInsertComplete, so the name check, lock, wiring and
            // event all apply. The return value is the new element's index.
            return List.Add(aRegion);
        }

        /// <summary>
        /// 检查集合中是否存在指定名称的区域
        /// </summary>
        /// <param name="Name">名字</param>
        /// <returns>如果存在则为真，否则假</returns>
        public bool IsNameInCollection(string Name)
        {
            bool NameFound = false;
            // Scans the whole list; because of string equality, a null name also matches a region
            // whose name is null.
            foreach (Region reg in List)
            {
                if (reg.Name == Name)
                    NameFound = true;
            }
            return NameFound;
        }
        #endregion
        /// <summary>
        /// 获取或一般元素的父容器元素，如<see Cref="EvreRex.LineChart.LineChart"/>。
        /// </summary>
        /// <value>The parent object that stores this object.</value>
        internal ChartBase Parent
        {
            get
            {
                return m_parent;
            }
            set
            {
                if (m_parent != value)
                {
                    m_parent = value;
                    // Uses the same reflection lookup as Region.Parent, so the collection and its
                    // members lock on the chart's own object. Regions added later receive this
                    // parent in OnInsertComplete.
                    if (m_parent is LineChart)
                    {
                        System.Reflection.FieldInfo fieldInfo = typeof(LineChart).GetField("m_DrawingExclusiveLock", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            

                        if (fieldInfo != null)
                            m_DrawingExclusiveLock = fieldInfo.GetValue(m_parent);
                    }
                    else
                    {
                        m_DrawingExclusiveLock = null;
                    }
                }
            }
        }
        /// <summary>
        /// 集合操作对象
        /// </summary>
        /// <param name="strKey">键</param>
        /// <returns>选择<see cref="Region"/>类型对象</returns>
        internal Region GetRegionByKey(string strKey)
        {
            Region region = null;

            foreach (Region reg in List)
            {
                if (reg.Name == strKey)
                {
                    region=reg;
                    break;
                }
            }
            return region;
        }

        #region CollectionBase...
        /// <summary>
        /// 插入索引指定位置
        /// </summary>
        /// <param name="index">插入创建点</param>
        /// <param name="value">线</param>
        protected override void OnInsert(int index, object value)
        {
            // The lock taken here stays held until OnInsertComplete releases it, which covers the
            // actual list insert in between.
            if (m_DrawingExclusiveLock != null)
                System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

            // A duplicate name makes Add throw ArgumentException. The lock is released first,
            // because after the throw OnInsertComplete never runs.
            if (IsNameInCollection((value as Region).Name))
            {
                if (m_DrawingExclusiveLock != null)
                    System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
                throw new ArgumentException("The name of an parent element of the collection already exists");
            }

            base.OnInsert(index, value);
        }

        /// <summary>
        /// 执行用户定义的自定义operaion后<see cref="P：Draw.CollectionBase.List"/>集合中的对象被移除.</summary>
        /// <param name="index">一个从零开始的索引，在该算盘开始</param>
        /// <param name="value">移除对象</param>
        protected override void OnInsertComplete(int index, object value)
        {
            try
            {
                // Hooks up the relay and hands the new region this collection's parent, which also
                // gives it the same drawing lock.
                if (List[index] != null)
                {
                    (List[index] as Region).PropertyChanged += new PropertyChangedEventHandler(Region_PropertyChanged);
                    (List[index] as Region).Parent = Parent;
                }

                base.OnInsertComplete(index, value);
                // A single "Collection" event reports any insert, remove or clear.
                OnPropertyChanged("Collection");
            }
            finally
            {
                if (m_DrawingExclusiveLock != null)
                    System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
            }
        }

        /// <summary>
        /// 删除所有元素线的集合
        /// </summary>
        protected override void OnClear()
        {
            // Held across the list clear until OnClearComplete releases it.
            if (m_DrawingExclusiveLock != null)
                System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

            // Every member is unhooked, has its font disposed and is detached before the list is
            // emptied.
            foreach (Region reg in List)
            {
                if (reg != null)
                {
                    reg.PropertyChanged -= new PropertyChangedEventHandler(Region_PropertyChanged);
                    reg.Dispose();
                    reg.Parent = null;
                }
            }

            base.OnClear();
        }

        /// <summary>
        /// 销毁线元素
        /// </summary>
        protected override void OnClearComplete()
        {
            try
            {
                OnPropertyChanged("Collection");
                base.OnClearComplete();
            }
            finally
            {
                if (m_DrawingExclusiveLock != null)
                    System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
            }
        }

        /// <summary>
        /// 从集合中移除对象前执行
        /// </summary>
        /// <param name="index">指标值</param>
        /// <param name="value">移除对象</param>
        protected override void OnRemove(int index, object value)
        {
            // Held across the removal until OnRemoveComplete releases it. The removed region is
            // unhooked, disposed and detached.
            if (m_DrawingExclusiveLock != null)
                System.Threading.Monitor.Enter(m_DrawingExclusiveLock);

            if (List[index] != null)
            {
                (List[index] as Region).PropertyChanged -= new PropertyChangedEventHandler(Region_PropertyChanged);
                (List[index] as Region).Dispose();
                (List[index] as Region).Parent = null;
            }

            base.OnRemove(index, value);
        }

        /// <summary>
        /// 执行用户追加自定义<see cref="P："绘制返回调用。CollectionBase.List"/>集合.<see cref="E：Draw.CollectionBase.OnRemoveComplete"/>
        /// </summary>
        /// <param name="index">指标值</param>
        /// <param name="value">线</param>
        protected override void OnRemoveComplete(int index, object value)
        {
            try
            {
                OnPropertyChanged("Collection");
                base.OnRemoveComplete(index, value);
            }
            finally
            {
                if (m_DrawingExclusiveLock != null)
                    System.Threading.Monitor.Exit(m_DrawingExclusiveLock);
            }
        }
        #endregion

        /// <summary>
        /// 触发器事件<see cref="RegionCollection.PropertyChanged"/>事件。
        /// </summary>
        /// <param name="sender">发送这个事件交流。</param>
        /// <param name="e">事件参数对象<see cref="PropertyChangedEventArgs"/>包含事件数据。</param>
        private void Region_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // The original property name is kept but the sender becomes the collection, so
            // listeners are not told which region changed.
            OnPropertyChanged(e.PropertyName);
        }
        #endregion

        #region INotifyPropertyChanged Members
        /// <summary>
        /// 中引发，当<see cref="RegionCollection"/>或其元素的一个属性值发生变化。
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// 财产触发器改变事件，该方法由此开始。
        /// </summary>
        /// <param name="aProperty"> </param>
        protected virtual void OnPropertyChanged(string aProperty)
        {
            // Handlers run synchronously, and during inserts, removes and clears they run while
            // the drawing lock is held.
            if (PropertyChanged != null)
                PropertyChanged(this, new PropertyChangedEventArgs(aProperty));
        }
        #endregion
    }
}
