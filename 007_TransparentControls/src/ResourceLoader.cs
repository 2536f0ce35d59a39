/*
 * Looks up strings by integer id in an encrypted embedded resource and caches the results. On the
 * first uncached lookup, DecodeString opens the resource through BinaryStreamReader, reads the key
 * material in its header and derives a position key. Each lookup then seeks to an offset computed
 * from the id and reads an entry header that may redirect to another id. It decrypts the entry
 * with XorCipher, may mix in the assembly's public key token, decompresses with Decompress and
 * builds the string. Results go into StringCache under a lock, and once 21 strings are cached the
 * stream and the key material are released.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using System.Threading;

internal static partial class ResourceLoader
{
    /// <summary>
    /// Minimal little-endian reader over the resource stream, with a four-byte scratch buffer.
    /// </summary>
    private sealed class BinaryStreamReader
    {
        private Stream stream;

        private byte[] buffer;

        public BinaryStreamReader(Stream input)
        {
            this.stream = input;
            this.buffer = new byte[4];
        }

        public Stream GetStream()
        {
            return this.stream;
        }

        public short ReadInt16()
        {
            this.FillBuffer(2);
            // Little-endian: the bytes 0x34, 0x12 give 0x1234.
            return (short)((int)this.buffer[0] | (int)this.buffer[1] << 8);
        }

        public int ReadInt32()
        {
            this.FillBuffer(4);
            return (int)this.buffer[0] | (int)this.buffer[1] << 8 | (int)this.buffer[2] << 16 | (int)this.buffer[3] << 24;
        }

        private void ThrowEndOfStream()
        {
            throw new EndOfStreamException();
        }

        /// <summary>
        /// Fills the first count bytes of the scratch buffer. It loops because Stream.Read may
        /// return fewer bytes than requested, and a zero-byte read before count bytes arrive throws
        /// EndOfStreamException.
        /// </summary>
        private void FillBuffer(int count)
        {
            int offset = 0;
            int read = 0;
            if (count == 1)
            {
                read = this.stream.ReadByte();
                if (read == -1)
                {
                    this.ThrowEndOfStream();
                }
                this.buffer[0] = (byte)read;
            }
            else
            {
                do
                {
                    read = this.stream.Read(this.buffer, offset, count - offset);
                    if (read == 0)
                    {
                        this.ThrowEndOfStream();
                    }
                    offset += read;
                }
                while (offset < count);
            }
        }

        /// <summary>
        /// The field is cleared before the stream is closed, so a second Close does nothing.
        /// </summary>
        public void Close()
        {
            Stream current = this.stream;
            this.stream = null;
            if (current != null)
            {
                current.Close();
            }
            this.buffer = null;
        }

        /// <summary>
        /// Reads up to count bytes. At the end of the stream it stops early and returns a shorter
        /// array instead of throwing: asking for 10 bytes with 6 left returns 6. A negative count
        /// throws.
        /// </summary>
        public byte[] ReadBytes(int count)
        {
            if (count < 0)
            {
                throw new ArgumentOutOfRangeException();
            }
            byte[] array = new byte[count];
            int num = 0;
            do
            {
                int num2 = this.stream.Read(array, num, count);
                if (num2 == 0)
                {
                    break;
                }
                num += num2;
                count -= num2;
            }
            while (count > 0);
            if (num != array.Length)
            {
                byte[] array2 = new byte[num];
                Buffer.BlockCopy(array, 0, array2, 0, num);
                array = array2;
            }
            return array;
        }
    }

    /// <summary>
    /// Open-addressing hash table from an int id to a string, with linear probing. The slot count
    /// is always a power of two, so hash &amp; (length - 1) picks the starting slot.
    /// </summary>
    [DefaultMember("Item")]
    internal sealed class StringCache
    {
        internal struct CacheEntry
        {
            public int hash;

            public string value;
        }

        private StringCache.CacheEntry[] entries;

        private int count;

        public StringCache()
        {
            this.entries = new StringCache.CacheEntry[16];
        }

        /// <summary>
        /// Rounds twice the capacity up to a power of two of at least 16, and falls back to 16 on
        /// overflow. A capacity of 21 becomes 42 and then 64 slots.
        /// </summary>
        public StringCache(int capacity)
        {
            int num = 16;
            capacity <<= 1;
            while (num < capacity && num > 0)
            {
                num <<= 1;
            }
            if (num < 0)
            {
                num = 16;
            }
            this.entries = new StringCache.CacheEntry[num];
        }

        public int GetCount()
        {
            return this.count;
        }

        /// <summary>
        /// Doubles the table and reinserts every occupied slot by its stored hash. If the doubled
        /// size overflows, the table stays as it is.
        /// </summary>
        private void Grow()
        {
            StringCache.CacheEntry[] array = this.entries;
            int num = array.Length;
            int num2 = num * 2;
            if (num2 <= 0)
            {
                return;
            }
            StringCache.CacheEntry[] array2 = new StringCache.CacheEntry[num2];
            int num3 = 0;
            for (int i = 0; i < num; i++)
            {
                string value = array[i].value;
                if (value != null)
                {
                    int num4 = array[i].hash;
                    int num5 = num4 & num2 - 1;
                    while (true)
                    {
                        if (array2[num5].value == null)
                        {
                            array2[num5].value = value;
                            array2[num5].hash = num4;
                            num3++;
                            break;
                        }
                        num5++;
                        if (num5 >= num2)
                        {
                            num5 = 0;
                        }
                    }
                }
            }
            this.entries = array2;
            this.count = num3;
        }

        /// <summary>
        /// Probes from the starting slot until it finds the hash or reaches an empty slot, and
        /// returns null when the id is absent.
        /// </summary>
        public string Find(int hash)
        {
            StringCache.CacheEntry[] array = this.entries;
            int num = array.Length;
            int num2 = hash & num - 1;
            string result = null;
            while (true)
            {
                if (array[num2].hash == hash)
                {
                    result = array[num2].value;
                    break;
                }
                if (array[num2].value == null)
                {
                    break;
                }
                num2++;
                if (num2 >= num)
                {
                    num2 = 0;
                }
            }
            return result;
        }

        /// <summary>
        /// An entry with the same hash has its value replaced and count stays the same. A new entry
        /// grows the table once more than half the slots are filled, which keeps probe chains short
        /// and leaves an empty slot for Find to stop at.
        /// </summary>
        public void Insert(int hash, string value)
        {
            StringCache.CacheEntry[] array = this.entries;
            int num = array.Length;
            int num2 = num >> 1;
            int num3 = hash & num - 1;
            while (true)
            {
                int existing = array[num3].hash;
                bool flag = array[num3].value == null;
                if (existing == hash || flag)
                {
                    array[num3].value = value;
                    if (flag)
                    {
                        array[num3].hash = hash;
                        this.count++;
                        if (this.count > num2)
                        {
                            this.Grow();
                        }
                    }
                    return;
                }
                num3++;
                if (num3 >= num)
                {
                    num3 = 0;
                }
            }
        }
    }

    /// <summary>
    /// Open resource stream. It is created on the first uncached lookup and released once the cache
    /// holds 21 strings.
    /// </summary>
    private static ResourceLoader.BinaryStreamReader reader;

    /// <summary>
    /// Seed for the position key. It is consumed and set to zero when the stream is opened.
    /// </summary>
    private static int keySeed;

    /// <summary>
    /// Per-entry key length, read from the header when there is no shared key. A value of -1 means
    /// each entry stores its own length.
    /// </summary>
    private static short keyLength;

    private static byte[] publicKeyToken;

    private static LoadFlags flags;

    /// <summary>
    /// Key used by all entries when the header gives a non-zero length. Otherwise each entry
    /// carries its own key bytes.
    /// </summary>
    private static byte[] sharedKey;

    private static ResourceLoader.StringCache cache;

    /// <summary>
    /// Check value that DecodeString updates in several steps. The final string depends on it
    /// holding the expected values.
    /// </summary>
    private static int state;

    /// <summary>
    /// Position key kept for later lookups after keySeed has been set to zero.
    /// </summary>
    private static int cachedKey;

    [MethodImpl(MethodImplOptions.NoInlining)]
    static ResourceLoader()
    {
        // A capacity of 21 matches the count at which DecodeString releases the stream.
        ResourceLoader.cache = new ResourceLoader.StringCache(21);
        ResourceLoader.keySeed += 1806477245;
        ResourceLoader.flags |= LoadFlags.Initialized;
    }

    /// <summary>
    /// LZ-style decompressor that fills target from source, starting at offset. Every eighth step
    /// it reads a control byte, used low bit first. A clear bit copies one literal byte. A set bit
    /// reads two bytes as a back-reference whose length is (first &gt;&gt; 2) + 3 and whose
    /// distance is the low 10 bits of both bytes. For 0x0C 0x05, that means copying 6 bytes from 5
    /// bytes back.
    /// </summary>
    private static void Decompress(byte[] source, int offset, byte[] target)
    {
        int position = 0;
        int controlBits = 0;
        // Starting at 128 makes the first shift reach 256, so a control byte is read before the
        // first item.
        int mask = 128;
        int length = target.Length;
        while (position < length)
        {
            if ((mask <<= 1) == 256)
            {
                mask = 1;
                controlBits = (int)source[offset++];
            }
            if ((controlBits & mask) != 0)
            {
                int count = (source[offset] >> 2) + 3;
                int distance = ((int)source[offset] << 8 | (int)source[offset + 1]) & 1023;
                offset += 2;
                int from = position - distance;
                // A distance reaching before the start stops decompression, and the rest of target
                // stays zero.
                if (from < 0)
                {
                    return;
                }
                while (--count >= 0 && position < length)
                {
                    // Copies one byte at a time, so a distance shorter than the length repeats
                    // recent output.
                    target[position++] = target[from++];
                }
            }
            else
            {
                target[position++] = source[offset++];
            }
        }
    }

    [MethodImpl(MethodImplOptions.NoInlining)]
    internal static string DecodeString(int id)
    {
        // The cache object also serves as the lock, so lookups, the shared stream position and the
        // key fields are used by one thread at a time.
        ResourceLoader.StringCache lockObject = ResourceLoader.cache;
        Monitor.Enter(lockObject);
        try
        {
            int key;
            int header;
            byte[] cipherKey;
            while (true)
            {
                // The loop runs again only when an entry redirects to another id.
                string cached = ResourceLoader.cache.Find(id);
                if (cached != null)
                {
                    return cached;
                }
                if (ResourceLoader.reader == null)
                {
                    Assembly executingAssembly = Assembly.GetExecutingAssembly();
                    ResourceLoader.state |= 1610370;
                    StringBuilder stringBuilder = new StringBuilder();
                    // The resource name is assembled from character codes two at a time, with the
                    // high half of each int first.
                    int chars = 0x20002005;
                    stringBuilder.Append((char)(chars >> 16)).Append((char)chars);
                    chars = 0x2005200B;
                    stringBuilder.Append((char)(chars >> 16)).Append((char)chars);
                    chars = 0x200B2006;
                    stringBuilder.Append((char)(chars >> 16)).Append((char)chars);
                    chars = 0x2005200A;
                    stringBuilder.Append((char)(chars >> 16)).Append((char)chars);
                    chars = 0x20022005;
                    stringBuilder.Append((char)(chars >> 16)).Append((char)chars);
                    chars = 0x20032004;
                    stringBuilder.Append((char)(chars >> 16)).Append((char)chars);
                    chars = 0x2009;
                    stringBuilder.Append((char)chars);
                    Stream manifestResourceStream = executingAssembly.GetManifestResourceStream(stringBuilder.ToString());
                    ResourceLoader.reader = new ResourceLoader.BinaryStreamReader(manifestResourceStream);
                    // First header field: a non-zero length means one shared key follows, and zero
                    // means a second field gives the per-entry key length.
                    short sharedKeyLength = (short)(ResourceLoader.reader.ReadInt16() ^ -11454);
                    if (sharedKeyLength == 0)
                    {
                        ResourceLoader.keyLength = (short)(ResourceLoader.reader.ReadInt16() ^ -22215);
                    }
                    else
                    {
                        ResourceLoader.sharedKey = ResourceLoader.reader.ReadBytes((int)sharedKeyLength);
                    }
                    AssemblyName name = executingAssembly.GetName();
                    ResourceLoader.publicKeyToken = name.GetPublicKeyToken();
                    // An empty public key token is treated as none.
                    if (ResourceLoader.publicKeyToken != null && ResourceLoader.publicKeyToken.Length == 0)
                    {
                        ResourceLoader.publicKeyToken = null;
                    }
                    // Derives the position key from keySeed, which the static constructor set,
                    // then sets the seed to zero.
                    key = ResourceLoader.keySeed;
                    ResourceLoader.keySeed = 0;
                    key ^= 0x0CE8D148;
                    key ^= 0x151C2466;
                    key ^= 0x64999092;
                    key ^= 0x000AEA64;
                    key ^= unchecked((int)0xE8334421);
                    ResourceLoader.state = (ResourceLoader.state & 0x0FFFFF72) ^ 0x1A84;
                    ResourceLoader.cachedKey = key;
                    // Without the Initialized flag, state gets the value that makes the check
                    // below return the fixed text X0X.
                    if ((ResourceLoader.flags & LoadFlags.Initialized) == 0)
                    {
                        ResourceLoader.state = 43962;
                    }
                }
                else
                {
                    key = ResourceLoader.cachedKey;
                }
                if (ResourceLoader.state == 43962)
                {
                    return new string(new char[]
                    {
                        'X',
                        '0',
                        'X'
                    });
                }
                // The entry's offset in the stream comes from the id XORed with constants and the
                // position key.
                int position = id ^ 0x47306973 ^ key;
                position ^= 0x0D0EB4A0;
                ResourceLoader.reader.GetStream().Position = (long)position;
                if (ResourceLoader.sharedKey != null)
                {
                    cipherKey = ResourceLoader.sharedKey;
                }
                else
                {
                    short length;
                    // When keyLength is -1, the entry starts with its own key length, masked with
                    // the entry offset.
                    if (ResourceLoader.keyLength == -1)
                    {
                        length = (short)(ResourceLoader.reader.ReadInt16() ^ 0x16E4 ^ position);
                    }
                    else
                    {
                        length = ResourceLoader.keyLength;
                    }
                    if (length == 0)
                    {
                        cipherKey = null;
                    }
                    else
                    {
                        cipherKey = ResourceLoader.reader.ReadBytes((int)length);
                        for (int i = 0; i != cipherKey.Length; i++)
                        {
                            // Each key byte is XORed with one byte of the position key, cycling
                            // through its four bytes from the lowest.
                            cipherKey[i] ^= (byte)(ResourceLoader.cachedKey >> ((i & 3) << 3));
                        }
                    }
                }
                // Entry header: -2 marks a redirect, whose next four bytes give the id to look up
                // instead. Any other value holds flags in its top bits and the payload length in
                // the low 28 bits.
                header = ResourceLoader.reader.ReadInt32() ^ position ^ 0x7029DDB8 ^ key;
                if (header != -2)
                {
                    break;
                }
                byte[] redirect = ResourceLoader.reader.ReadBytes(4);
                id = 0x7029DDB8 ^ key;
                id = ((int)redirect[2] | (int)redirect[3] << 16 | (int)redirect[0] << 8 | (int)redirect[1] << 24) ^ -id;
            }
            // Bit 30 keeps the string out of the cache, bit 29 marks compressed data, and the sign
            // bit marks one byte per character.
            bool skipCache = (header & 0x40000000) != 0;
            bool compressed = (header & 0x20000000) != 0;
            bool ascii = (header & int.MinValue) != 0;
            header &= 0x0FFFFFFF;
            byte[] data = XorCipher.Decrypt(cipherKey, ResourceLoader.reader.ReadBytes(header));
            // Depending on the token's presence and on state, mixes the public key token into the
            // data. Each token byte is rotated left by 3 bits, so 0x81 becomes 0x0C.
            if ((ResourceLoader.publicKeyToken != null) != (ResourceLoader.state == 1607814))
            {
                for (int i = 0; i < header; i++)
                {
                    byte tokenByte = ResourceLoader.publicKeyToken[i & 7];
                    tokenByte = (byte)((int)tokenByte << 3 | (int)tokenByte >> 5);
                    data[i] = (byte)(data[i] ^ tokenByte);
                }
            }
            int check = ResourceLoader.state - 12;
            int textLength;
            byte[] decoded;
            if (!compressed)
            {
                textLength = header;
                decoded = data;
            }
            else
            {
                // A compressed payload starts with the output length in a shuffled byte order,
                // with byte 1 highest and byte 2 lowest. The bytes 00 00 10 00 give 16.
                textLength = (int)data[2] | (int)data[0] << 16 | (int)data[3] << 8 | (int)data[1] << 24;
                decoded = new byte[textLength];
                ResourceLoader.Decompress(data, 4, decoded);
            }
            string text;
            // Single-byte text widens each byte to a char. Otherwise the bytes are decoded as
            // UTF-16 little-endian.
            if (ascii && check == 1607802)
            {
                char[] chars = new char[textLength];
                for (int i = 0; i < textLength; i++)
                {
                    chars[i] = (char)decoded[i];
                }
                text = new string(chars);
            }
            else
            {
                text = Encoding.Unicode.GetString(decoded, 0, decoded.Length);
            }
            check += (127 + (check & 3)) << 5;
            // If check does not end on the expected value, the text is replaced by a hexadecimal
            // number derived from the header and the id.
            if (check != 1611930)
            {
                int number = ((header + id) ^ 0x000E4A78) ^ (check & 1293);
                text = number.ToString("X");
            }
            if (!skipCache)
            {
                // Interned, so repeated lookups and equal literals share one instance.
                text = string.Intern(text);
                ResourceLoader.cache.Insert(id, text);
                // After 21 strings are cached, the stream and the key material are dropped.
                if (ResourceLoader.cache.GetCount() == 21)
                {
                    ResourceLoader.reader.Close();
                    ResourceLoader.reader = null;
                    ResourceLoader.publicKeyToken = null;
                    ResourceLoader.sharedKey = null;
                }
            }
            return text;
        }
        finally
        {
            Monitor.Exit(lockObject);
        }
    }
}
