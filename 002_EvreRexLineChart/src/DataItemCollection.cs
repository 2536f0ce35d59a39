using System.Collections;

namespace EvreRex.LineChart
{
    /// <summary>
    /// The points of a <see cref="DataSeries"/>, in ascending order of X.
    /// </summary>
    public class DataItemCollection : CollectionBase
    {
        /// <summary>
        /// Gets the point at an index.
        /// </summary>
        public DataItem this[int index]
        {
            get { return (DataItem)List[index]; }
        }

        /// <summary>
        /// Adds a point at the end.
        /// </summary>
        public int Add(DataItem aItem)
        {
            return List.Add(aItem);
        }
    }
}
