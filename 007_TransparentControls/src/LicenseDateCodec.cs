/*
 * Encrypts and decrypts a date for local storage with Rijndael in CBC mode. The key is the decimal
 * text of a drive's volume serial number, so a stored value is tied to that volume. EncryptDate
 * turns the date into short-date text, gets the serial through GetVolumeSerial and passes
 * everything to EncryptText, which returns Base64. DecryptDate takes the reverse path through
 * DecryptText and parses the result. The drive name, the initialization vector and the other
 * string parameters come from ResourceLoader.DecodeString.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;

internal sealed class LicenseDateCodec
{
    /// <summary>
    /// Win32 call that reports a root path's volume name, serial number, maximum component length,
    /// flags and file system name.
    /// </summary>
    [DllImport("kernel32.dll", EntryPoint = "GetVolumeInformation")]
    private static extern long GetVolumeInformation(
        string Drive,
        StringBuilder VolumeName,
        uint VolumeNameSize,
        ref uint SerialNumber,
        ref uint SerialNumberLength,
        ref uint flags,
        StringBuilder fs,
        uint fs_size);

    public LicenseDateCodec()
    {
    }

    public static string EncryptText(string text, string encKey, string salt, string hashAlgorithm, int passPhraseIterations, string encVector, int encKeySizeInBits)
    {
        // Key and IV are the ASCII bytes of the given strings. CreateEncryptor throws if their
        // lengths are not ones Rijndael accepts.
        byte[] IV = Encoding.ASCII.GetBytes(encVector);
        byte[] bytes = Encoding.UTF8.GetBytes(text);
        byte[] bytes2 = Encoding.ASCII.GetBytes(encKey);
        RijndaelManaged rijndaelManaged =
            new RijndaelManaged();
        rijndaelManaged.Mode = CipherMode.CBC;
        ICryptoTransform iCryptoTransform = rijndaelManaged.CreateEncryptor(bytes2, IV);
        MemoryStream memoryStream = new MemoryStream();
        CryptoStream cryptoStream = new CryptoStream(memoryStream, iCryptoTransform, CryptoStreamMode.Write);
        cryptoStream.Write(bytes, 0, bytes.Length);
        // FlushFinalBlock writes the last padded block. Without it, the output would lack its
        // final block and would not decrypt.
        cryptoStream.FlushFinalBlock();
        byte[] inArray = memoryStream.ToArray();
        memoryStream.Close();
        cryptoStream.Close();
        // The ciphertext is returned as Base64 so it can be stored as text.
        return Convert.ToBase64String(inArray);
    }

    public static string DecryptText(string cipherText, string encKey, string salt, string hashAlgorithm, int passPhraseIterations, string encVector, int encKeySizeInBits)
    {
        byte[] IV = Encoding.ASCII.GetBytes(encVector);
        // Text that is not valid Base64 throws a FormatException here. TrialTracker.ParseDate
        // turns that exception into a failed parse.
        byte[] array = Convert.FromBase64String(cipherText);
        byte[] bytes = Encoding.ASCII.GetBytes(encKey);
        RijndaelManaged rijndaelManaged =
            new RijndaelManaged();
        rijndaelManaged.Mode = CipherMode.CBC;
        ICryptoTransform iCryptoTransform = rijndaelManaged.CreateDecryptor(bytes, IV);
        MemoryStream memoryStream = new MemoryStream(array);
        CryptoStream cryptoStream = new CryptoStream(memoryStream, iCryptoTransform, CryptoStreamMode.Read);
        // Plaintext never exceeds the ciphertext length once padding is removed, so a buffer of
        // the ciphertext's size is enough, and count trims the result.
        byte[] array2 = new byte[array.Length];
        int count = cryptoStream.Read(array2, 0, array2.Length);
        memoryStream.Close();
        cryptoStream.Close();
        return Encoding.UTF8.GetString(array2, 0, count);
    }

    internal static string GetVolumeSerial(string drive)
    {
        uint num = 0u;
        uint num2 = 0u;
        StringBuilder stringBuilder = new StringBuilder(256);
        uint num3 = 0u;
        StringBuilder stringBuilder2 = new StringBuilder(256);
        drive = drive + ResourceLoader.DecodeString(-1262046829);
        LicenseDateCodec.GetVolumeInformation(drive, stringBuilder, (uint)stringBuilder.Capacity, ref num, ref num2, ref num3, stringBuilder2, (uint)stringBuilder2.Capacity);
        // The serial is returned as unsigned decimal text: 0x12345678 becomes "305419896".
        return Convert.ToString(num);
    }

    internal static string EncryptDate(DateTime code)
    {
        // ToShortDateString follows the current culture, and DecryptDate parses with
        // Convert.ToDateTime under the current culture, so a value round-trips only under the same
        // culture settings.
        string text = code.ToShortDateString();
        string volumeSerial = LicenseDateCodec.GetVolumeSerial(ResourceLoader.DecodeString(-1262046822));
        string salt = ResourceLoader.DecodeString(-1262046846);
        string hashAlgorithm = ResourceLoader.DecodeString(-1262046798);
        int passPhraseIterations = 2;
        string encVector = ResourceLoader.DecodeString(-1262046809);
        int encKeySizeInBits = 256;
        string text2 = LicenseDateCodec.EncryptText(text, volumeSerial, salt, hashAlgorithm, passPhraseIterations, encVector, encKeySizeInBits);
        return text2;
    }

    internal static DateTime DecryptDate(string code)
    {
        string volumeSerial = LicenseDateCodec.GetVolumeSerial(ResourceLoader.DecodeString(-1262046822));
        string salt = ResourceLoader.DecodeString(-1262046846);
        string hashAlgorithm = ResourceLoader.DecodeString(-1262046798);
        int passPhraseIterations = 2;
        string encVector = ResourceLoader.DecodeString(-1262046809);
        int encKeySizeInBits = 256;
        string text = LicenseDateCodec.DecryptText(code, volumeSerial, salt, hashAlgorithm, passPhraseIterations, encVector, encKeySizeInBits);
        return Convert.ToDateTime(text);
    }
}
