' Stands in for Microsoft.VisualBasic.Compatibility: the version the program was built against.
Imports System.Reflection

<Assembly: AssemblyTitle("Microsoft.VisualBasic.Compatibility")>
<Assembly: AssemblyVersion("10.0.0.0")>
<Assembly: AssemblyFileVersion("10.0.0.0")>
