using System.Runtime.CompilerServices;

// ScreenCapture is used by the message box.
[assembly: InternalsVisibleTo("EvreRex.MessageBox")]
[assembly: InternalsVisibleTo("EvreRex.Common.Tests")]
