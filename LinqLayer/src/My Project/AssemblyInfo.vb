Imports System.Reflection
Imports System.Runtime.CompilerServices

<Assembly: AssemblyTitle("LinqLayer")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: InternalsVisibleTo("LinqLayer.Tests")>
