/*
 * Describes one list row as named row items plus the style indices used when the row is normal or
 * selected; the parameterless constructor copies the static defaults as they stand at construction
 * time.
 */
using System.Collections.Generic;

namespace EvreRex.TouchList
{
    public class Row
    {
        public Row()
        {
            NormalRowStyle = DefaultNormalRowStyle;
            SelectedRowStyle = DefaultSelectedRowStyle;
        }

        public Row(int aNormalRowStyle, int aSelectedRowStyle)
        {
            NormalRowStyle = aNormalRowStyle;
            SelectedRowStyle = aSelectedRowStyle;
        }

        public Dictionary<string, RowItem> Items = new Dictionary<string, RowItem>();

		/// <summary>
		/// Stays true for placeholder rows that Rows adds as padding; Rows.Add and Rows.Insert set
		/// it to false.
		/// </summary>
		internal bool IsEmpty = true;

        public static int DefaultNormalRowStyle = 0;
        public static int DefaultSelectedRowStyle = 1;

        public int NormalRowStyle;
        public int SelectedRowStyle;
		public bool IsSelectable =  true;
        public object Tag;
    }
}
