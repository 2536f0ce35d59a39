Imports System.Runtime.CompilerServices

' The tests drive the forms through their Friend controls, as the program's own forms do.
<Assembly: InternalsVisibleTo("VALRETRO.Tests")>
