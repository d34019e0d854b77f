Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("Auto-Base")>
<Assembly: AssemblyDescription("Column base plate design")>
<Assembly: AssemblyProduct("Auto-Base")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.1.1.0")>
<Assembly: AssemblyFileVersion("1.1.1.0")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("AutoBase.Tests")>
