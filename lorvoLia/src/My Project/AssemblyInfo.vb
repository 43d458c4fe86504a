Imports System.Reflection

<Assembly: AssemblyTitle("lorvoLia")>
<Assembly: AssemblyProduct("lorvoLia")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("lorvoLia.Tests")>
