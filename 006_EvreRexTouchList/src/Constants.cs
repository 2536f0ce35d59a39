namespace smartCore
{
  /// <summary>
  /// Table of the library's hidden strings. The encoded source is not in the repository, so each
  /// entry holds its id written in hexadecimal (see shared/GUIDE.md, "Hidden strings").
  /// </summary>
  internal static class Constants
  {
    internal const string CommonCompactFrameworkDesignDLL = "";
    internal const string str862264481 = "33651CA1";
    internal const string str862264498 = "33651CB2";
    internal const string str862264502 = "33651CB6";
    internal const string str862264526 = "33651CCE";
    internal const string str862264544 = "33651CE0";
    internal const string str862264560 = "33651CF0";
    internal const string str862264575 = "33651CFF";
    internal const string str862264590 = "33651D0E";
    internal const string str862264606 = "33651D1E";
  }
}
