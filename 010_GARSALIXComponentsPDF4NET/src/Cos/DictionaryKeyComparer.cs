/*
 * Compares byte-array keys by content, so separate arrays holding the same bytes act as one key.
 */
using System.Collections.Generic;

namespace GARSALIX.Components.PDF4NET.Cos
{
    class DictionaryKeyComparer : EqualityComparer<byte[]>
    {
        public override bool Equals(byte[] x, byte[] y)
        {
            // Checking lengths first lets the loop index y without running past its end.
            if (x.Length != y.Length) { return false; }

            for (int i = 0; i < x.Length; i++)
                if (x[i] != y[i])
                    return false;
            return true;
        }

        public override int GetHashCode(byte[] obj)
        {
            int ret = 0;
            // The hash sums the bytes, so equal arrays get equal hashes, and order is ignored:
            // {1,2} and {2,1} both give 3.
            for (int i = 0; i < obj.Length; i++)
                ret += obj[i];
            return ret;
        }
    }
}
