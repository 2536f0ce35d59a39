namespace EvreRex.LineChart
{
    /// <summary>
    /// Resolver of the library's hidden strings. The encoded table is not in the repository, so
    /// each id resolves to itself written in hexadecimal, as the other parts' resolvers do without
    /// their resource. A font named this way falls back to the platform's default font.
    /// </summary>
    internal static class j
    {
        internal static string ax(int id)
        {
            return id.ToString("X");
        }
    }
}
