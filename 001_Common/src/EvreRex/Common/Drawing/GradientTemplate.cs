/*
 * Keeps an ordered list of InkPosition values plus a fill direction; each typed member forwards to
 * the inner CollectionBase list, and only the indexer adds its own range check.
 */
using System;
using System.Collections;

namespace EvreRex.Common.Drawing
{
	public class GradientTemplate : System.Collections.CollectionBase
	{
		/// <summary>
		/// vertical or horizontal
		/// </summary>
		public GradientFillDirection FillDirection;

		public GradientTemplate()
		{
		}

		public int Add(InkPosition value)  // Strongly-typed Add
		{
			// Returns the zero-based position where the value was appended.
			return List.Add(value);
		}
    
		public int IndexOf(InkPosition value)  // Strongly-typed IndexOf
		{
			return List.IndexOf(value);
		}

		public void Insert(int index, InkPosition value)  // Strongly-typed Insert
		{
			List.Insert(index, value);
		}

		public void Remove(InkPosition value)  // Strongly-typed Remove
		{
			List.Remove(value);
		}
    
		public bool Contains(InkPosition value)  // Strongly-typed Contains
		{
			return List.Contains(value);
		}

		public InkPosition this[int index]  // Strongly-typed Item property.
		{
			get
			{
				// Valid indexes run from 0 to Count - 1, so an empty list throws for every index.
				if( index >= 0 && index < Count)
				{
					return (InkPosition) List[index];
				}
				else
				{
					throw new ArgumentOutOfRangeException();
				}
			}
			set
			{
				// Setting cannot append: index Count throws instead of growing the list.
				if( index >= 0 && index < Count)
				{
					List[index] = value;
				}
				else
				{
					throw new ArgumentOutOfRangeException();
				}
			}
		}
	}
}
