/*
 * Tracks a 30-day trial per application name by storing the encrypted date of first use as a value
 * under HKEY_CURRENT_USER. CheckTrial reads that value. When none exists, it records today through
 * FirstRun and reports a full 30 days. Otherwise it decrypts the date through LicenseDateCodec and
 * reports whether today falls within the 30 days after it.
 */
using System;

internal sealed class TrialTracker
{
    private string appName;

    public TrialTracker(string appName)
    {
        this.appName = appName;
    }

    private void SaveLastUsed(string encLastUsed)
    {
        Microsoft.Win32.RegistryKey registryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ResourceLoader.DecodeString(-1262047067), true);
        registryKey.CreateSubKey(ResourceLoader.DecodeString(-1262047018));
        Microsoft.Win32.RegistryKey registryKey2 = registryKey.OpenSubKey(ResourceLoader.DecodeString(-1262047018), true);
        // The value name is appName plus a decoded suffix, the same name GetLastUsed reads.
        string name = this.appName + ResourceLoader.DecodeString(-1262047034);
        registryKey.CreateSubKey(name);
        registryKey2.SetValue(name, encLastUsed);
        registryKey2.Close();
        registryKey.Close();
    }

    private string GetLastUsed()
    {
        Microsoft.Win32.RegistryKey registryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ResourceLoader.DecodeString(-1262047029));
        if (registryKey == null)
        {
            // A missing key reads as no stored date, which CheckTrial treats as a first run.
            return null;
        }
        string result = (string)registryKey.GetValue(this.appName + ResourceLoader.DecodeString(-1262047034));
        registryKey.Close();
        return result;
    }

    public bool CheckTrial(out int trialDaysLeft)
    {
        trialDaysLeft = 0;
        string lastUsed = this.GetLastUsed();
        if (lastUsed == null || string.Empty.Equals(lastUsed))
        {
            this.FirstRun();
            trialDaysLeft = 30;
            return true;
        }
        DateTime dateTime = this.ParseDate(lastUsed);
        // MaxValue is ParseDate's sign that the stored value could not be decrypted or parsed, and
        // it ends the trial.
        if (DateTime.MaxValue.Equals(dateTime))
        {
            return false;
        }
        DateTime t = dateTime.AddDays(30.0);
        TimeSpan timeSpan = t - DateTime.Today;
        // Days left count toward the 30th day after first use. First used on day 0 and checked on
        // day 10 gives 20. On day 30 it is 0 and still valid; on day 31 it is -1 and invalid.
        trialDaysLeft = timeSpan.Days;
        // A stored date later than today fails the check.
        if (DateTime.Today.CompareTo(dateTime) >= 0)
        {
            return DateTime.Today.CompareTo(t) <= 0;
        }
        return false;
    }

    private void FirstRun()
    {
        string encLastUsed = this.FormatDate(DateTime.Today);
        this.SaveLastUsed(encLastUsed);
    }

    /// <summary>
    /// Any exception from decryption or parsing yields DateTime.MaxValue instead of propagating.
    /// </summary>
    internal DateTime ParseDate(string code)
    {
        DateTime result = DateTime.MaxValue;
        try
        {
            result = LicenseDateCodec.DecryptDate(code);
        }
        catch (Exception)
        {
        }
        return result;
    }

    internal string FormatDate(DateTime code)
    {
        return LicenseDateCodec.EncryptDate(code);
    }
}
