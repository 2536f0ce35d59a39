/*
 * Stores a TouchList's rows in a CollectionBase and keeps the parent's m_nAllRowsCount in step
 * with them. Add and Insert pad the list with placeholder Row objects so that a new row lands at
 * the parent's logical position. Removals and Clear pass each row to the parent's
 * DisableEventHandlers and lower or reset the count.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace EvreRex.TouchList
{
    public class Rows : CollectionBase
    {
        private TouchList parent;

        public Rows()
        {
        }

        /// <summary>
        /// Attaching to a parent resets its row count to zero.
        /// </summary>
        public Rows(TouchList aParent)
        {
            parent = aParent;
            
            if (parent != null)
                parent.m_nAllRowsCount = 0;
        }

        public Rows(TouchList aParent, int capacity)
            : base(capacity)
        {
            parent = aParent;

            if (parent != null)
                parent.m_nAllRowsCount = 0;
        }


        internal void SetParent(TouchList aParent)
        {
            parent = aParent;
        }

        internal void RemoveParent()
        {
            parent = null;
        }

        public Row this[int index]
        {
            get
            {
                // An out-of-range index returns null instead of throwing; the setter passes
                // straight to List and throws for a bad index.
                if (index >= 0 && index < List.Count)
                for (int i = 0; i < Count; ++i)
                {
                    if (i == index)
                        return (Row)List[i];
                }

                return null;
            }
            set
            {
                List[index] = value;
            }
        }

        public TouchList Parent
        {
            get
            {
                return parent;
            }
        }
        
        /// <summary>
        /// Requires a parent. If the parent counts more rows than exist, placeholders fill the gap
        /// first: with Count 2 and m_nAllRowsCount 5, rows are added at 2, 3 and 4, the item lands
        /// at index 5 and the count becomes 6.
        /// </summary>
        public int Add(Row anItem)
        {
			int allRowsCount = parent.m_nAllRowsCount;
			if (allRowsCount > Count)
			{
				Row row;
				for (int i = Count; i < allRowsCount; i++)
				{
					row = new Row();
					List.Add(row);
				}
			}

            anItem.IsEmpty = false;
            int result = List.Add(anItem);
            parent.m_nAllRowsCount = Count;

            return result;
        }

        /// <summary>
        /// Appends without padding, without clearing IsEmpty and without touching the parent's
        /// count.
        /// </summary>
        internal int AddEmptyRow(Row anItem)
        {
            return List.Add(anItem);
        }

        public virtual bool Contains(Row anItem)
        {
            return List.Contains(anItem);
        }

        public virtual int IndexOf(Row anItem)
        {
            return List.IndexOf(anItem);
        }

        public virtual void Insert(int index, Row anItem)
        {
			// An index beyond the parent's count plus one is ignored with no error; a smaller
			// index beyond Count is reached by appending placeholders first.
			if (index > parent.m_nAllRowsCount + 1)
				return;

			if (index > Count)
			{
				Row row;
				for (int i = Count; i < index; i++)
				{
					row = new Row();
					List.Add(row);
				}
			}

			// The count rises by exactly one, whether or not placeholders were added.
			++parent.m_nAllRowsCount;

            anItem.IsEmpty = false;
            List.Insert(index, anItem);
        }

        public virtual void Remove(Row anItem)
        {
            List.Remove(anItem);
        }

        protected override void OnClear()
        {
            base.OnClear();

            // Runs before Clear, so the list still holds the rows.
            foreach (object o in List)
            {
                Row row = o as Row;

                if (row != null && Parent != null)
                {
                    Parent.DisableEventHandlers(row);
                }
            }
        }

        protected override void OnClearComplete()
        {
            base.OnClearComplete();

            // The count reset and Refresh run once, after all rows are gone.
            if (parent != null)
            {
                parent.m_nAllRowsCount = 0;
                parent.Refresh();
            }
        }

        protected override void OnInsertComplete(int index, object value)
        {
            base.OnInsertComplete(index, value);
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            Row row = value as Row;

            if (row != null && Parent != null)
                Parent.DisableEventHandlers(row);

			// The count drops by one for each removed row but never below zero.
			if (parent != null && parent.m_nAllRowsCount > 0)
				--parent.m_nAllRowsCount;

            base.OnRemoveComplete(index, value);
        }

    }
}
