using System;

/// <summary>
/// State bits of <see cref="ResourceLoader"/>.
/// </summary>
[Flags]
internal enum LoadFlags
{
    None = 0,
    Initialized = 1
}
