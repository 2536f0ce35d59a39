using System;
using System.IO;
using System.Text;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;
/// <summary>
/// Resolves strings by numeric id from an embedded resource and caches up to 55 of them. Every
/// access to the shared reader and key fields happens under the lock on the cache.
/// </summary>
internal static class StringDecoder {
    static BinaryReader reader;
    static Byte[] fixedKey;
    static Int16 keyLength;
    static Int32 state;
    static Byte[] publicKeyToken;
    static Int32 seed;
    static readonly Dictionary<Int32, String> cache = new Dictionary<Int32, String>(55);
    /// <summary>
    /// Kept out of line because GetCallingAssembly is called inside. Inlining could change which
    /// assembly it reports.
    /// </summary>
    [MethodImpl (MethodImplOptions.NoInlining)]
    internal static String ResolveString (Int32 id) {
        String result;
        // The whole lookup runs under the lock because the reader's stream position is shared
        // between callers.
        Monitor.Enter (cache);
        try {
            Int32 mask;
            Int32 position;
            Byte[] key;
            Int32 header;
            // The loop repeats only when an entry turns out to be a redirect to another id (header
            // value -2).
            while (true) {
                if (cache.TryGetValue (id, out result)) return result;
                // The reader is opened lazily. It is opened again after the cache fills up and the
                // reader has been closed.
                if (reader == null) {
                    Assembly executingAssembly = Assembly.GetExecutingAssembly();
                    Assembly callingAssembly = Assembly.GetCallingAssembly();
                    state = 1610370;
                    Stream stream = executingAssembly.GetManifestResourceStream ("\u2002\u2009\u200A\u200A\u2009\u2005\u2006\u2001\u2003");
                    // Without the encoded resource the id itself is the answer, in hexadecimal.
                    if (stream == null) return id.ToString ("X");
                    reader = new BinaryReader (stream);
                    // The first header value picks the key mode. Zero means a per-entry key, with
                    // a fixed length or, when that length is -1, a length stored per entry. Any
                    // other value is the length of one key shared by all entries.
                    Int16 headerLength = (Int16) (reader.ReadInt16() ^ (Int16) (-20076));
                    if (headerLength == 0) {
                        keyLength = (Int16) (reader.ReadInt16() ^ (Int16) 20749);
                    } else fixedKey = reader.ReadBytes ((Int32) headerLength);
                    callingAssembly = executingAssembly;
                    AssemblyName assemblyName = callingAssembly.GetName();
                    publicKeyToken = assemblyName.GetPublicKeyToken();
                    // An empty token is treated like no token, so the token XOR pass further down
                    // sees null.
                    if (publicKeyToken != null && publicKeyToken.Length == 0) publicKeyToken = null;
                    mask = 1215804924;
                    mask ^= 810343437;
                    seed = mask;
                    state = state & 268435314 ^ 6788;
                } else mask = seed;
                // The id is mapped to a byte offset in the resource. The mapping is different for
                // each id, so ids are not sequential offsets.
                position = id ^ 814016077 ^ mask;
                reader.BaseStream.Position = (Int64) position;
                if (fixedKey != null) key = fixedKey;
                else {
                    Int16 keyBytesLength;
                    // With keyLength -1 the length is stored before each entry and masked with the
                    // entry's own position.
                    if (keyLength == -1) keyBytesLength = (Int16) (reader.ReadInt16() ^ 7019 ^ position);
                    else keyBytesLength = keyLength;
                    if (keyBytesLength == 0) {
                        key = null;
                    }
                    else {
                        key = reader.ReadBytes ((Int32) keyBytesLength);
                        // Each key byte is XORed with one byte of the seed, cycling through its
                        // low, second, third and high bytes.
                        for (Int32 i = 0; i != key.Length; ++i)
                            key[i] ^= (Byte) (seed >> ((i & 3) << 3));
                    }
                }
                header = reader.ReadInt32() ^ position ^ -1782124488 ^ mask;
                // Any header other than -2 is a real entry. -2 means the next 4 bytes name another
                // id to look up instead.
                if (header != -2) break;
                Byte[] redirect = reader.ReadBytes (4);
                id = -1782124488 ^ mask;
                // The redirect bytes are assembled out of order. For bytes b0..b3 the value is
                // b1<<24 | b3<<16 | b0<<8 | b2.
                id = (Int32) (redirect[2] | redirect[3] << 16 | redirect[0] << 8 | redirect[1] << 24) ^ (-id);
            }
            // The top three header bits are flags: single-byte characters, compressed payload and
            // do-not-cache. The low 29 bits are the payload length.
            Boolean isAnsi = (header & Int32.MinValue) != 0;
            Boolean isCompressed = (header & 1073741824) != 0;
            Boolean skipCache = (header & 536870912) != 0;
            header &= 536870911;
            Byte[] data = c.s (key, reader.ReadBytes (header));
            if ((publicKeyToken != null) != (state != 1607814)) {
                for (Int32 j = 0; j < header; ++j) {
                    // Only the first 8 token bytes are used, each rotated left by 3 bits. For
                    // example 0x81 becomes 0x0C.
                    Byte tokenByte = publicKeyToken[j & 7];
                    tokenByte = (Byte) (tokenByte << 3 | (tokenByte >> 5));
                    data[j] = (Byte) (data[j] ^ tokenByte);
                }
            }
            Int32 check = state - 12;
            Byte[] plain;
            Int32 plainLength;
            if (!isCompressed) {
                plain = data;
                plainLength = header;
            }
            else {
                // A compressed payload starts with its unpacked length in 4 bytes, assembled as
                // b1<<24 | b0<<16 | b3<<8 | b2. Unpacking starts at offset 4.
                plainLength = data[2] | (data[0] << 16) |
                                (data[3] << 8) | (data[1] << 24);
                plain = new Byte[plainLength];
                Decompress (data, 4, plain);
            }
            if (isAnsi && check == 1607802) {
                // Single-byte text maps each byte straight to the character with the same code,
                // without going through any code page.
                Char[] chars = new Char[plainLength];
                for (Int32 n = 0; n < plainLength; ++n)
                    chars[n] = (Char) plain[n];
                result = new String (chars);
            }
            else result = Encoding.Unicode.GetString (plain, 0, plain.Length);
            check += 127 + (check & 3) << 5;
            if (check != 1611930) result = (id + header ^ 936568 ^ check & 1293).ToString("X");
            // Entries flagged do-not-cache are decoded again on every call. Cached ones are
            // interned.
            if (!skipCache) {
                result = String.Intern (result);
                cache.Add (id, result);
                // Once 55 strings are cached, the reader and keys are released. A later miss
                // reopens the reader.
                if (cache.Count == 55) {
                    reader.Close();
                    reader = null;
                    publicKeyToken = null;
                    fixedKey = null;
                }
            }
            return result;
        }
        finally { Monitor.Exit (cache); }
    }
    /// <summary>
    /// Expands an LZ-style stream. Each flag byte controls the next 8 items, taken from the lowest
    /// bit up. A set bit means a 2-byte back-reference and a clear bit means one literal byte.
    /// Decoding stops once the target is full.
    /// </summary>
    static void Decompress (Byte[] source, Int32 offset, Byte[] target) {
        Int32 outPos = 0; Int32 flags = 0;
        Int32 bit = 128;
        Int32 end = target.Length;
        while (outPos < end) {
            if ((bit = bit << 1) == 256) {
                bit = 1;
                flags = source[offset++];
            }
            if ((flags & bit) != 0) {
                // The count is the top 6 bits of the first byte plus 3, and the distance is the
                // low 10 bits of both bytes. For example 0x0C 0x05 gives count 6 and distance 5.
                Int32 count = (Int32) (source[offset] >> 2) + 3;
                Int32 distance = (Int32) ((source[offset] << 8 | source[offset + 1]) & 1023);
                offset += 2;
                Int32 from = outPos - distance;
                // A reference that points before the start of the output ends decoding and leaves
                // the rest of the target zeroed.
                if (from < 0) return;
                // Copying byte by byte lets a reference overlap its own output, which repeats a
                // short run.
                while ((count = count - 1) >= 0 && outPos < end)
                    target[outPos++] = target[from++];
            }
            else target[outPos++] = source[offset++];
        }
    }
}
sealed class LicenseCrypto {
    [DllImport ("kernel32.dll", EntryPoint = "GetVolumeInformation")]
    static extern long GetVolumeInformation (String rootPathName, StringBuilder volumeName, UInt32 volumeNameSize, ref UInt32 serialNumber, ref UInt32 maxComponentLength, ref UInt32 fileSystemFlags, StringBuilder fileSystemName, UInt32 fileSystemNameSize);
    /// <summary>
    /// Encrypts with Rijndael in CBC mode and returns Base64 text. The ASCII bytes of the pass
    /// phrase and of the init vector are used directly as key and IV, so their lengths must be
    /// valid for the cipher. The salt, hash name, iteration count and key size take no part in the
    /// result.
    /// </summary>
    public static String EncryptString (String plainText, String passPhrase, String saltValue, String hashAlgorithm, Int32 passwordIterations, String initVector, Int32 keySize) {
        Byte[] initVectorBytes = Encoding.ASCII.GetBytes (initVector);
        Encoding.ASCII.GetBytes (saltValue);
        Byte[] plainTextBytes = Encoding.UTF8.GetBytes (plainText);
        Byte[] keyBytes = Encoding.ASCII.GetBytes (passPhrase);
        RijndaelManaged symmetricKey = new RijndaelManaged();
        symmetricKey.Mode = CipherMode.CBC;
        ICryptoTransform encryptor = symmetricKey.CreateEncryptor (keyBytes, initVectorBytes);
        MemoryStream memoryStream = new MemoryStream();
        CryptoStream cryptoStream = new CryptoStream (memoryStream,
         encryptor, CryptoStreamMode.Write);
        cryptoStream.Write (plainTextBytes, 0, plainTextBytes.Length);
        cryptoStream.FlushFinalBlock();
        Byte[] cipherTextBytes = memoryStream.ToArray();
        memoryStream.Close();
        cryptoStream.Close();
        String cipherText = Convert.ToBase64String (cipherTextBytes);
        return cipherText;
    }
    public static String DecryptString (String aEncryptedText,
                                String aPassPhrase, String aSaltValue,
                                String unusedHashAlgorithm, Int32 unusedPasswordIterations,
                                String initVector, Int32 keySize)
    {
        Byte[] initVectorBytes = Encoding.ASCII.GetBytes (initVector);
        Encoding.ASCII.GetBytes (aSaltValue);
        Byte[] cipherTextBytes = Convert.FromBase64String (aEncryptedText);
        Byte[] keyBytes = Encoding.ASCII.GetBytes (aPassPhrase);
        RijndaelManaged symmetricKey = new RijndaelManaged();
        symmetricKey.Mode = CipherMode.CBC;
        ICryptoTransform decryptor = symmetricKey.CreateDecryptor (keyBytes, initVectorBytes);
        MemoryStream memoryStream = new MemoryStream (cipherTextBytes);
        CryptoStream cryptoStream = new CryptoStream (memoryStream, decryptor,
                                         CryptoStreamMode.Read);
        // The output buffer is sized to the ciphertext, which is always at least as long as the
        // padded-off plaintext.
        Byte[] plainTextBytes = new Byte[cipherTextBytes.Length];
        // A single Read is relied on to return the whole plaintext. Only the returned count is
        // decoded.
        Int32 decryptedCount = cryptoStream.Read (plainTextBytes, 0, plainTextBytes.Length);
        memoryStream.Close();
        cryptoStream.Close();
        String plainText = Encoding.UTF8.GetString (plainTextBytes, 0, decryptedCount);
        return plainText;
    }
    /// <summary>
    /// Returns the serial number of the volume whose root is given, as a decimal string. If the
    /// call fails, the serial stays 0 and "0" is returned.
    /// </summary>
    internal static String GetVolumeSerial (String aText) {
        UInt32 serialNumber = 0; UInt32 maxComponentLength = 0, fileSystemFlags = 0;
        StringBuilder volumeName = new StringBuilder (256);
        StringBuilder fileSystemName = new StringBuilder (256);
        aText += StringDecoder.ResolveString (1220513787);
        GetVolumeInformation (aText, volumeName, (UInt32) volumeName.Capacity, ref serialNumber,
                     ref maxComponentLength, ref fileSystemFlags, fileSystemName, (UInt32) fileSystemName.Capacity);
        return Convert.ToString (serialNumber);
    }
    /// <summary>
    /// The date is stored as short-date text, so it round-trips only under the same culture
    /// settings. The key comes from the volume serial, so text encrypted on one volume decrypts
    /// only on the same volume.
    /// </summary>
    internal static String EncryptDate (DateTime aText) {
        String dateText = aText.ToShortDateString();
        String passPhrase = LicenseCrypto.GetVolumeSerial (StringDecoder.ResolveString (1220513772));
        String saltValue = StringDecoder.ResolveString (1220513764);
        String hashAlgorithm = StringDecoder.ResolveString (1220513748);
        Int32 passwordIterations = 2;
        String initVector = StringDecoder.ResolveString (1220513743);
        Int32 keySize = 256;
        String encrypted = LicenseCrypto.EncryptString (dateText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize);
        return encrypted;
    }
    internal static DateTime DecryptDate (String aText) {
        String passPhrase = LicenseCrypto.GetVolumeSerial (StringDecoder.ResolveString (1220513772));
        String saltValue = StringDecoder.ResolveString (1220513764);
        String hashAlgorithm = StringDecoder.ResolveString (1220513748);
        Int32 passwordIterations = 2;
        String initVector = StringDecoder.ResolveString (1220513743);
        Int32 keySize = 256;
        String decrypted = LicenseCrypto.DecryptString (aText, passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize);
        // Parsing uses the current culture, matching ToShortDateString in EncryptDate.
        return Convert.ToDateTime (decrypted);
    }
}
