/*
 * Maps byte-array keys to PDF objects; the string indexer converts the key to raw bytes on every
 * get or set, and a get of an absent key yields null instead of throwing.
 */
using System.Collections.Generic;

namespace GARSALIX.Components.PDF4NET.Cos
{
    internal class CosByteKeyDictionary : Dictionary<byte[], PDFObject>
    {
        internal CosByteKeyDictionary()
            : base()
        {
        }

        internal CosByteKeyDictionary(IEqualityComparer<byte[]> ec)
            : base(ec)
        {
        }

        public PDFObject this[string key]
        {
            get
            {
                // A new array is built on each call, so it finds a stored key only when the
                // comparer given at construction compares array contents; arrays otherwise compare
                // by reference.
                byte[] bKey = GARSALIX.Components.PDF4NET.CommonMethods.ToRawBytes(key);
                if (ContainsKey(bKey))
                    return this[bKey];
                else
                    return null;
            }
            set
            {
                byte[] bKey = GARSALIX.Components.PDF4NET.CommonMethods.ToRawBytes(key);
                this[bKey] = value;
            }
        }
    }
}
