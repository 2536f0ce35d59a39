using System.Reflection;
using System.Runtime.CompilerServices;

[assembly: AssemblyTitle("GARSALIX.Components.PDF4NET")]
[assembly: AssemblyVersion("1.0.0.0")]
[assembly: InternalsVisibleTo("GARSALIX.Components.PDF4NET.Tests")]
