/*
 * Derives the keys of the PDF Standard security handler from the user and owner passwords,
 * permission flags and document ID, then encrypts or decrypts each object's data with RC4 or AES
 * and writes the matching /Encrypt dictionary. Initialize runs the derivation in a fixed order:
 * padded passwords, the owner value O, the file key in key_salt, the /U value in EmbeddedFileKey,
 * and the per-object key length. EncryptData, DecryptData and CreateEncryptionDictionary read that
 * state, so Initialize, or an Authenticate method that calls it, must run first. Each Rc4Crypt
 * call follows its own Rc4Init, since both share one state array.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using GARSALIX.Components.PDF4NET.Cos;

namespace GARSALIX.Components.PDF4NET.Security
{
    /// <summary>
    /// Encrypts or Decrypts documents.
    /// </summary>
    public class PDFSecurityManager
    {
        private EncryptionAlgorithm algorithm;
        private byte[] userPassword;
        private byte[] ownerPassword;
        private EncryptionKeySize key;
        private bool canPrint;
        private bool canPrintDocument;
        private bool canModifyDocument;
        private bool canModify;
        private bool canFillForms;
        private bool canExtractContent;
        private bool canAssembleDocument;
        private bool canExtractForAccessibility;
        /// <summary>
        /// Bytes of the trailer ID entry, hashed into the file key and the /U value; they are left
        /// out of both hashes when null.
        /// </summary>
        byte[] documentID;

        //Inner variables
        private MD5 _md5;

        /// <summary>
        /// O holds the 32-byte /O value and ComputedUserPassword the user password cut or padded to
        /// 32 bytes. EncryptionKey holds the owner password padded the same way, or a copy of the
        /// padded user password when there is no owner password. EmbeddedFileKey holds the 32-byte
        /// /U value.
        /// </summary>
        byte[] O = new byte[32];
        byte[] ComputedUserPassword = new byte[32];
        byte[] EncryptionKey = new byte[32];
        byte[] EmbeddedFileKey = new byte[32];

        /// <summary>
        /// 32-byte padding table used to fill short passwords and as input to the /U computation;
        /// it is only read, never written.
        /// </summary>
        byte[] pad = {0x28, 0xBF, 0x4E, 0x5E, 0x4E, 0x75, 0x8A, 
                    0x41, 0x64, 0x00, 0x4E, 0x56, 0xFF, 0xFA, 0x01, 
                    0x08, 0x2E, 0x2E, 0x00, 0xB6, 0xD0, 0x68, 0x3E, 
                    0x80, 0x2F, 0x0C, 0xA9, 0xFE, 0x64, 0x53, 0x69, 
                    0x7A};

        /// <summary>
        /// Four bytes appended to the per-object hash input, for AES only.
        /// </summary>
        byte[] sAdobe = { 0x73, 0x41, 0x6C, 0x54 };

        /// <summary>
        /// RC4 permutation shared by Rc4Init and Rc4Crypt; a second Rc4Init overwrites it, so two
        /// RC4 streams cannot run interleaved.
        /// </summary>
        byte[] state = new byte[256];

        /// <summary>
        /// File key made by EncryptionKeyAlgorithm4, 16 bytes for a 128-bit key and 5 otherwise;
        /// every per-object key and the /U value derive from it.
        /// </summary>
        byte[] key_salt;

        /// <summary>
        /// Length of each per-object key that ComputeKeyData returns: 16 for 128-bit, or 10 for
        /// 40-bit (5 salt bytes plus 5 object bytes).
        /// </summary>
        int blockSize;

        bool encryptMetadata;

        /// <summary>
        /// Revision 3 makes the derivation use the 50 rehashes and 20 RC4 rounds even when the key
        /// is 40-bit.
        /// </summary>
        int importedRevision;
        bool importedEncrypted;
        long importedPermissions;

        public PDFSecurityManager()
        {
            canPrint = true;
            canPrintDocument = true;
            canModifyDocument = true;
            canModify = true;
            canFillForms = true;
            canExtractContent = true;
            canAssembleDocument = true;
            canExtractForAccessibility = true;
            userPassword = null;
            ownerPassword = null;
            key = EncryptionKeySize.Use128BitKey;
            algorithm = EncryptionAlgorithm.RC4;
            encryptMetadata = true;
        }

        /// <summary>
        /// Determines if the document metadata (Catalog.Metadata) will be encrypted.
        /// </summary>
        public bool EncryptMetadata
        {
            get { return encryptMetadata; }
            set { encryptMetadata = value; }
        }

        /// <summary>
        /// Gets or sets the algorithm to be used when encrypting/decrypting documents.
        /// </summary>
        public EncryptionAlgorithm EncryptionAlgorithm
        {
            get { return algorithm; }
            set
            {
                algorithm = value;
                // Choosing AES forces 128 bits, and the KeySize setter ignores writes while AES is
                // selected; switching back to RC4 keeps 128 until KeySize is set again.
                if (algorithm == EncryptionAlgorithm.Aes)
                    key = EncryptionKeySize.Use128BitKey;
            }
        }

        /// <summary>
        /// Gets or sets the document user password.
        /// </summary>
        public byte[] UserPassword
        {
            get { return userPassword; }
            set { userPassword = value; }
        }
        /// <summary>
        /// Gets or sets the document owner password.
        /// </summary>
        public byte[] OwnerPassword
        {
            get { return ownerPassword; }
            set { ownerPassword = value; }
        }
        /// <summary>
        /// Gets or sets the encryption key size (used only by RC4 and AES-128 encryption).
        /// </summary>
        public EncryptionKeySize KeySize
        {
            get { return key; }
            set
            {
                if (algorithm != EncryptionAlgorithm.Aes)//AES-128 is always 128-bit
                    key = value;
            }
        }
        /// <summary>
        /// Gets or sets the right to print the document.
        /// </summary>
        public bool AllowPrint
        {
            get { return canPrint; }
            set { canPrint = value; }
        }
        /// <summary>
        /// Gets or sets the right to print the document at high resolution.
        /// </summary>
        /// <remarks>If <see cref="AllowPrint"/> is <b>false</b>, this property will have no effect.</remarks>
        public bool FullQualityPrint
        {
            get { return canPrintDocument; }
            set { canPrintDocument = value; }
        }
        /// <summary>
        /// Gets or sets the right to modify the document.
        /// </summary>
        /// <remarks>
        /// This right also grants the right to add or modify text annotations and interactive form fields.
        /// </remarks>
        public bool AllowModifyDocument
        {
            get { return canModifyDocument; }
            set { canModifyDocument = value; }
        }
        /// <summary>
        /// Gets or sets the right to modify interactive form fields.
        /// </summary>
        /// <remarks>
        /// This property has no effect if <see cref="AllowModifyDocument"/> is set to <b>true</b>.
        /// </remarks>
        public bool AllowInteractiveEdit
        {
            get { return canModify; }
            set { canModify = value; }
        }
        /// <summary>
        /// Gets or sets the right to fill in interactive form fields (even if AllowModifyDocument is false)
        /// </summary>
        public bool AllowFormsFill
        {
            get { return canFillForms; }
            set { canFillForms = value; }
        }
        /// <summary>
        /// Gets or sets the right to insert, rotate or delete pages or to creat bookmarks
        /// </summary>
        public bool AllowAssembleDocument
        {
            get { return canAssembleDocument; }
            set { canAssembleDocument = value; }
        }
        /// <summary>
        /// Gets or sets the right to extract text and graphics content from the document.
        /// </summary>
        public bool AllowExtractContent
        {
            get { return canExtractContent; }
            set { canExtractContent = value; }
        }
        /// <summary>
        /// Gets or sets the right to extract text and graphics content for accessibility
        /// </summary>
        public bool AllowAccessibilityExtractContent
        {
            get { return canExtractForAccessibility; }
            set { canExtractForAccessibility = value; }
        }

        internal int SourceRevision
        {
            get { return importedRevision; }
            set { importedRevision = value; }
        }
        internal bool IsImported
        {
            get { return importedEncrypted; }
            set { importedEncrypted = value; }
        }
        internal long ImportedPermissions
        {
            get { return importedPermissions; }
            set { importedPermissions = value; }
        }

        internal long Permissions
        {
            get
            {
                // A non-zero imported value is returned as is and overrides every Allow flag.
                // Otherwise the bits start from a base with all reserved bits set, and each
                // granted right adds its bit; the high-quality print bit is added only together
                // with print. With every flag true the sum is 0xFFFFF0C0 + 0xF3C = 0xFFFFFFFC,
                // which the int cast in CreateEncryptionDictionary writes as -4.
                if (importedPermissions == 0)
                {
                    long lp = unchecked((long)0xFFFFF0C0);

                    if (canPrint)
                    {
                        lp += 4;
                        if (canPrintDocument)
                            lp += 0x800;
                    }
                    if (canModifyDocument)
                        lp += 8;
                    if (canExtractContent)
                        lp += 0x10;
                    if (canModify)
                        lp += 0x20;
                    if (canExtractForAccessibility)
                        lp += 0x200;
                    if (canAssembleDocument)
                        lp += 0x400;
                    if (canFillForms)
                        lp += 0x100;

                    return lp;
                }
                else
                    return importedPermissions;
            }
        }
        internal byte[] DocumentID
        {
            get { return documentID; }
            set { documentID = value; }
        }
        /// <summary>
        /// Returns the /U value, not the user password.
        /// </summary>
        internal byte[] UserKey
        {
            get { return EmbeddedFileKey; }
        }

        internal void Initialize(byte[] existingOwnerKey)
        {
            // Each call starts a fresh MD5 instance that the steps below and ComputeKeyData reuse.
            _md5 = new MD5CryptoServiceProvider();

            // Plain metadata needs revision 4, which CreateEncryptionDictionary writes with a
            // 128-bit key, so the key is derived at that size too
            if (algorithm == EncryptionAlgorithm.RC4 && !encryptMetadata)
                key = EncryptionKeySize.Use128BitKey;

            // Order matters: the padded passwords feed O, O and the permissions feed the file key,
            // and the file key feeds /U, so no step can move ahead of the one before it.
            BuildPaddedPasswords();

            ComputeOwnerKey(existingOwnerKey);

            EncryptionKeyAlgorithm4();

            GetEmbeddedFilesKeyAlgorithm10();

            // Sets the per-object key length that ComputeKeyData copies out of its MD5 hash.
            if (key == EncryptionKeySize.Use128BitKey)
                blockSize = 16;
            else
                blockSize = 10;
        }
        void BuildPaddedPasswords()
        {
            // A null user password becomes the whole pad table. A longer one is cut to 32 bytes,
            // and a shorter one, including an empty one, is followed by the first 32 minus length
            // pad bytes. For example, a 5-byte password keeps its 5 bytes and takes pad bytes 0 to
            // 26.
            if (userPassword == null)
            {
                Array.Copy(pad, 0, ComputedUserPassword, 0, 32);
            }
            else
            {
                Array.Copy(userPassword, 0, ComputedUserPassword, 0, Math.Min(userPassword.Length, 32));

                if (userPassword.Length < 32)
                {
                    Array.Copy(pad, 0, ComputedUserPassword, userPassword.Length, 32 - userPassword.Length);
                }
            }

            // With no owner password, the owner side reuses the padded user password.
            if (ownerPassword == null || ownerPassword.Length == 0)
            {
                Array.Copy(ComputedUserPassword, 0, EncryptionKey, 0, 32);
            }
            else
            {
                Array.Copy(ownerPassword, 0, EncryptionKey, 0, Math.Min(ownerPassword.Length, 32));

                if (ownerPassword.Length < 32)
                {
                    Array.Copy(pad, 0, EncryptionKey, ownerPassword.Length, 32 - ownerPassword.Length);
                }
            }
        }
        /// <summary>
        /// The file key is MD5 over the padded user password, O, the low four permission bytes, the
        /// document ID and, when metadata stays plain, four 0xFF bytes. The hash is cut to 16 bytes
        /// for 128-bit and 5 otherwise.
        /// </summary>
        void EncryptionKeyAlgorithm4()
        {
            // Step 1: Building block
            key_salt = new byte[key == EncryptionKeySize.Use128BitKey ? 16 : 5];

            MemoryStream ms = new MemoryStream();

            ms.Write(ComputedUserPassword, 0, ComputedUserPassword.Length);
            ms.Write(O, 0, O.Length);

            long p = this.Permissions;
            // Only the low 32 bits are written, least significant first; for -4 this gives FC FF
            // FF FF.
            byte[] pb = new byte[4] { (byte)(p), (byte)(p >> 8), (byte)(p >> 16), (byte)(p >> 24) };
            ms.Write(pb, 0, 4);

            // DocumentID == ID array entry in the trailer
            if (documentID != null)
                ms.Write(documentID, 0, documentID.Length);

            if (!encryptMetadata)
            {
                ms.WriteByte(255); // ff
                ms.WriteByte(255); // ff
                ms.WriteByte(255); // ff
                ms.WriteByte(255); // ff
            }

            // Compute hash
            byte[] hash = _md5.ComputeHash(ms.ToArray());
            Array.Copy(hash, 0, key_salt, 0, key_salt.Length);

            // For 128-bit keys or revision 3, rehash the key 50 times
            if (key == EncryptionKeySize.Use128BitKey || importedRevision == 3)
            {
                // Each round hashes only the current key bytes, so a 16-byte key is rehashed as 16
                // bytes and a 5-byte key as 5.
                for (int i = 0; i < 50; i++)
                {
                    hash = _md5.ComputeHash(key_salt);

                    Array.Copy(hash, 0, key_salt, 0, key_salt.Length);

                    _md5.Initialize();
                }
            }
        }
        void ComputeOwnerKey(byte[] existingOwnerKey)
        {
            // With no existing value, O is built here. The padded owner password is MD5-hashed,
            // rehashed 50 times for 128-bit or revision 3, cut to the key length, and used as the
            // RC4 key for the padded user password.
            if (existingOwnerKey == null)
            {
                //Step 2: Building blk
                byte[] hash = _md5.ComputeHash(EncryptionKey);

                //For 128-bit keys or revision 3, rehash 50 times
                if (key == EncryptionKeySize.Use128BitKey || importedRevision == 3)
                {
                    for (int j = 0; j < 50; j++)
                    {
                        hash = _md5.ComputeHash(hash);
                    }
                }

                byte[] enc = new byte[key == EncryptionKeySize.Use128BitKey ? 16 : 5];
                Array.Copy(hash, 0, enc, 0, enc.Length);

                Rc4Init(enc, 0, enc.Length);
                Rc4Crypt(ComputedUserPassword, 0, O.Length, O);

                if (key == EncryptionKeySize.Use128BitKey || importedRevision == 3)
                {
                    //Additional rounds of encryption
                    for (int x = 1; x < 20; x++)
                    {
                        // Round x uses the key XORed with x, for x from 1 to 19.
                        // AuthenticateOwnerPassword runs these rounds backwards, with the plain
                        // key as round 0, to get the user password back.
                        for (int y = 0; y < enc.Length; y++)
                            enc[y] = (byte)(hash[y] ^ x);

                        Rc4Init(enc, 0, enc.Length);
                        Rc4Crypt(O, 0, O.Length, O);
                    }
                }
            }
            else
            {
                //Copy existing owner key
                Array.Copy(existingOwnerKey, 0, O, 0, O.Length);
            }
        }
        void GetEmbeddedFilesKeyAlgorithm10()
        {
            // For 128-bit or revision 3, /U is MD5 of the pad table and document ID. It is
            // RC4-encrypted with the file key, then again with 19 keys made by XORing the file key
            // with 1 to 19; only its first 16 bytes are checked later.
            if (key == EncryptionKeySize.Use128BitKey || importedRevision == 3)
            {
                MemoryStream ms = new MemoryStream();
                ms.Write(pad, 0, pad.Length);

                if (documentID != null)
                    ms.Write(documentID, 0, documentID.Length);

                byte[] hash = _md5.ComputeHash(ms.ToArray());
                Array.Copy(hash, 0, EmbeddedFileKey, 0, 16);

                Rc4Init(key_salt, 0, key_salt.Length);
                Rc4Crypt(EmbeddedFileKey, 0, EmbeddedFileKey.Length, EmbeddedFileKey);

                // 19 additional rounds of encryption
                for (int i = 1; i < 20; i++)
                {
                    for (int j = 0; j < key_salt.Length; j++)
                        hash[j] = (byte)(key_salt[j] ^ i);

                    // hash is reused as the key buffer; its 16 bytes cover a file key of either
                    // length.
                    Rc4Init(hash, 0, key_salt.Length);

                    //Overwrite the first 16 bytes
                    Rc4Crypt(EmbeddedFileKey, 0, 16, EmbeddedFileKey);
                }

                // Fill the remaining 16 bytes of the user key with arbitrary bytes
                Random rnd = new Random();
                // These bytes change on every call, which is why AuthenticateUserPassword compares
                // only 16 bytes in this branch.
                for (int i = 16; i < 32; i++)
                {
                    EmbeddedFileKey[i] = (byte)rnd.Next(256);
                }
            }
            else
            {
                // Otherwise /U is all 32 bytes of the pad table RC4-encrypted with the 5-byte file
                // key.
                Rc4Init(key_salt, 0, key_salt.Length);
                Rc4Crypt(pad, 0, pad.Length, EmbeddedFileKey);
            }
        }
        byte[] ComputeKeyData(int objectID, int generationID)
        {
            // The object number's low three bytes and the generation's low two go in little-endian
            // order; object 258, generation 0 gives 02 01 00 00 00.
            byte[] key_data = new byte[5];

            key_data[0] = (byte)objectID;
            key_data[1] = (byte)(objectID >> 8);
            key_data[2] = (byte)(objectID >> 16);
            key_data[3] = (byte)generationID;
            key_data[4] = (byte)(generationID >> 8);

            MemoryStream ms = new MemoryStream();

            ms.Write(key_salt, 0, key_salt.Length);
            ms.Write(key_data, 0, key_data.Length);

            if (algorithm == EncryptionAlgorithm.Aes)
            {
                // Append "sAlT" (AES only)
                ms.Write(sAdobe, 0, sAdobe.Length);
            }

            byte[] computed = _md5.ComputeHash(ms.ToArray());
            // The hash is cut to blockSize, 16 or 10 bytes, as set by Initialize.
            byte[] hash = new byte[blockSize];
            Array.Copy(computed, 0, hash, 0, blockSize);

            return hash;
        }

        /// <summary>
        /// RC4 key schedule: the key bytes from start_index repeat cyclically over the 256 state
        /// entries, so a 5-byte key is used 51 times plus one byte. A length of zero makes the
        /// modulo throw DivideByZeroException.
        /// </summary>
        void Rc4Init(byte[] key, int start_index, int legnth)
        {
            int x = 0;
            int y = 0;

            for (int i = 0; i < 256; i++)
            {
                this.state[i] = (byte)i;
            }

            for (int i = 0; i < 256; i++)
            {
                y = (key[x + start_index] + this.state[i] + y) & 0xff;

                byte tmp = this.state[i];

                this.state[i] = this.state[y];

                this.state[y] = tmp;

                x = (x + 1) % legnth;
            }
        }

        /// <summary>
        /// The key parameter is the input: legnth bytes starting at start_index are XORed with the
        /// keystream and written to b from index 0. The counters restart at 0 on each call, so the
        /// state must come fresh from Rc4Init. In-place use works because each byte is read before
        /// it is written.
        /// </summary>
        void Rc4Crypt(byte[] key, int start_index, int legnth, byte[] b)
        {
            legnth = start_index + legnth;

            byte tmp;
            int x = 0;
            int y = 0;

            for (int i = start_index; i < legnth; i++)
            {
                x = (x + 1) & 0xff;
                y = (this.state[x] + y) & 0xff;

                tmp = this.state[x];
                this.state[x] = this.state[y];
                this.state[y] = tmp;

                b[i - start_index] = (byte)(key[i] ^ this.state[(this.state[x] + this.state[y]) & 0xff]);
            }
        }

        internal bool AuthenticateUserPassword(byte[] uKey, byte[] oKey)
        {
            // Initialize copies oKey into O instead of computing it, derives the keys from the
            // current UserPassword, and leaves them ready for DecryptData.
            Initialize(oKey);

            // The comparison covers 16 bytes where /U ends in random bytes and all 32 bytes
            // otherwise; a uKey shorter than that throws.
            int length = (key == EncryptionKeySize.Use128BitKey || importedRevision == 3) ? 16 : 32;

            for (int i = 0; i < length; i++)
            {
                if (uKey[i] != EmbeddedFileKey[i])
                    return false;
            }

            return true;
        }

        /// <summary>
        /// Recovers the padded user password from oKey using the candidate OwnerPassword, stores it
        /// as UserPassword, then checks it the same way as a user password.
        /// </summary>
        internal bool AuthenticateOwnerPassword(byte[] uKey, byte[] oKey)
        {
            // Step 1: Building block
            _md5 = new MD5CryptoServiceProvider();
            BuildPaddedPasswords();

            // Step 2: Building block
            byte[] hash = _md5.ComputeHash(EncryptionKey);

            // For 128-bit keys or revision 3, rehash 50 times
            if (key == EncryptionKeySize.Use128BitKey || importedRevision == 3)
            {
                for (int j = 0; j < 50; j++)
                {
                    hash = _md5.ComputeHash(hash);
                }
            }

            byte[] enc = new byte[key == EncryptionKeySize.Use128BitKey ? 16 : 5];
            Array.Copy(hash, 0, enc, 0, enc.Length);

            // Building key 6
            byte[] ukey = new byte[32];

            // For 40-bit without revision 3, one RC4 pass undoes O. Otherwise the 20 passes run
            // from key XOR 19 down to key XOR 0, reversing ComputeOwnerKey, and oKey must then
            // hold at least 32 bytes.
            if (key != EncryptionKeySize.Use128BitKey && importedRevision != 3)
            {
                Rc4Init(enc, 0, enc.Length);
                Rc4Crypt(oKey, 0, oKey.Length, ukey);
            }
            else
            {
                Array.Copy(oKey, 0, ukey, 0, ukey.Length);

                for (int y = 19; y >= 0; y--)
                {
                    for (int x = 0; x < enc.Length; x++)
                        enc[x] = (byte)(hash[x] ^ y);

                    Rc4Init(enc, 0, enc.Length);

                    Rc4Crypt(ukey, 0, ukey.Length, ukey);
                }
            }

            // Keep the recovered user password
            userPassword = ukey;

            // Verify generated and saved user keys
            return AuthenticateUserPassword(uKey, oKey);
        }

        internal byte[] EncryptData(byte[] data, int objectID, int generationID)
        {
            byte[] result = null;

            // RC4 is symmetric, so DecryptData runs the same steps.
            if (algorithm == EncryptionAlgorithm.RC4)
            {
                byte[] key = ComputeKeyData(objectID, generationID);
                Rc4Init(key, 0, key.Length);

                result = new byte[data.Length];
                Rc4Crypt(data, 0, data.Length, result);
            }
            else if (algorithm == EncryptionAlgorithm.Aes)
            {
                // A fresh random IV is drawn on each call.
                byte[] iv = new byte[16];

                // Generate a random Initialization Vector
                using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
                {
                    rng.GetBytes(iv);
                }

                byte[] key = ComputeKeyData(objectID, generationID);
                GARSALIX.Components.PDF4NET.Cos.Filters.AESEncryption proxy = new GARSALIX.Components.PDF4NET.Cos.Filters.AESEncryption(true, key, iv);

                result = proxy.decryptData(data);
            }

            return result;
        }
        // Reverses EncryptData(...)
        internal byte[] DecryptData(byte[] data, int objectID, int generationID)
        {
            byte[] result = null;

            if (algorithm == EncryptionAlgorithm.RC4)
            {
                byte[] key = ComputeKeyData(objectID, generationID);
                Rc4Init(key, 0, key.Length);

                result = new byte[data.Length];
                Rc4Crypt(data, 0, data.Length, result);
            }
            else if (algorithm == EncryptionAlgorithm.Aes)
            {
                // Data must hold the 16-byte IV followed by encrypted bytes
                if (data.Length <= 16)
                    return null;

                byte[] iv = new byte[16];
                Array.Copy(data, 0, iv, 0, iv.Length);

                byte[] data2 = new byte[data.Length - iv.Length];
                Array.Copy(data, iv.Length, data2, 0, data2.Length);

                byte[] key = ComputeKeyData(objectID, generationID);
                GARSALIX.Components.PDF4NET.Cos.Filters.AESEncryption proxy = new GARSALIX.Components.PDF4NET.Cos.Filters.AESEncryption(false, key, iv);

                // An exception from the AES filter leaves result null, so callers get null both
                // for short data and for failed decryption.
                try
                {
                    result = proxy.decryptData(data2);
                }
                catch
                {
                }
            }

            return result;
        }

        internal PDFCosObject CreateEncryptionDictionary()
        {
            int simpleLength;
            int v;
            int r;

            string cfm;//Encryption algorithm

            // AES always writes V 4 and R 4 with AESV2. RC4 writes V 4 and R 4 when metadata stays
            // plain, V 2 and R 3 for 128 bits, and V 1 and R 2 with Length 40 otherwise.
            if (algorithm == EncryptionAlgorithm.Aes)
            {
                simpleLength = 128;

                v = 4;
                r = 4;

                cfm = "/AESV2";
            }
            else
            {
                cfm = "/V2";

                if (encryptMetadata == false)
                {
                    simpleLength = 128;

                    v = 4;
                    r = 4;
                }
                else if (key == EncryptionKeySize.Use128BitKey)
                {
                    simpleLength = 128;

                    v = 2;
                    r = 3;
                }
                else
                {
                    simpleLength = 40;

                    v = 1;
                    r = 2;
                }
            }

            PDFDictionary eDict = new PDFDictionary();
            eDict["/Filter"] = new PDFName("/Standard");
            eDict["/Length"] = new PDFNumber(simpleLength);
            // O and /U come from the last Initialize; the permissions are cast to int, so the high
            // bits appear as a negative number.
            eDict["/O"] = new PDFString(O);
            eDict["/U"] = new PDFString(EmbeddedFileKey);
            eDict["/P"] = new PDFNumber((int)Permissions);
            eDict["/V"] = new PDFNumber(v);
            eDict["/R"] = new PDFNumber(r);

            // Only revision 4 needs the crypt-filter dictionary, which names one filter, StdCF,
            // for both streams and strings.
            if (v == 4 && r == 4)
            {
                eDict["/StmF"] = new PDFName("/StdCF");
                eDict["/StrF"] = new PDFName("/StdCF");

                PDFDictionary stdCF = new PDFDictionary();

                stdCF["/CFM"] = new PDFName(cfm);
                stdCF["/AuthEvent"] = new PDFName("/DocOpen");
                stdCF["/Length"] = new PDFNumber(simpleLength);

                PDFDictionary cFilter = new PDFDictionary();
                cFilter["/StdCF"] = stdCF;

                eDict["/CF"] = cFilter;

                //Metadata stays unencrypted.
                if (encryptMetadata == false)
                    eDict["/EncryptMetadata"] = new PDFBoolean(false);
            }

            PDFCosObject eObj = new PDFCosObject(eDict);

            return eObj;
        }
    }
}
