Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("TortaLor")>
<Assembly: AssemblyDescription("DalriZo search toolbar for Internet Explorer")>
<Assembly: AssemblyCompany("Reasonable Software House Ltd")>
<Assembly: AssemblyProduct("DalriZo 2011")>
<Assembly: AssemblyCopyright("Copyright © Reasonable Software House Ltd 2011")>
<Assembly: ComVisible(True)>
<Assembly: Guid("5c7d3e0a-3f5e-4b8a-9a57-6f0c2d7e1b11")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("TortaLor.Tests")>
