/*
 * Carries the name of a clicked row item and the index of its row to click handlers; both values
 * are fixed at construction.
 */
using System;


namespace EvreRex.TouchList
{
    public class RowItemClickedEventArgs : EventArgs
    {
        public RowItemClickedEventArgs(string aName, int aRowIndex)
        {
            name = aName;
            rowIndex = aRowIndex;
        }

        public string Name
        {
            get
            {
                return name;
            }
        }


        public int RowIndex
        {
            get
            {
                return rowIndex;
            }
        }
       

        private string name = string.Empty;
        private int rowIndex = -1;
    }
}
