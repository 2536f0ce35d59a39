/// <summary>
/// Resolves the library's strings by id. The encoded table these ids point into is not part of
/// this source, so each id resolves to itself written in hexadecimal: text that is only shown or
/// used as a name still has a value, and a value that must parse (a GUID, a class id) fails where
/// its caller already handles the failure.
/// </summary>
internal static class PropertyNameTable
{
    public static string alq(int id)
    {
        return GetString(id);
    }

    public static string GetString(int id)
    {
        return id.ToString("X");
    }
}
