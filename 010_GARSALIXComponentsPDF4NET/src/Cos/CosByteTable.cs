/*
 * Holds byte arrays under string keys in a Hashtable; the indexer returns null for an absent key,
 * and Keys exposes the live table itself.
 */
using System.Collections;

namespace GARSALIX.Components.PDF4NET.Cos
{
    internal class CosByteTable
    {
        Hashtable keys;

        public CosByteTable()
        {
            keys = new Hashtable();
        }

        public Hashtable Keys
        {
            get { return keys; }
        }

        public byte[] this[string key]
        {
            get { return (byte[])keys[key]; }
            set { keys[key] = value; }
        }
    }
}
