Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("DalriZo")>
<Assembly: AssemblyDescription("Finds duplicate files and manages downloads")>
<Assembly: AssemblyCompany("Reasonable Software House Ltd")>
<Assembly: AssemblyProduct("DalriZo 2011")>
<Assembly: AssemblyCopyright("Copyright © Reasonable Software House Ltd 2011")>
<Assembly: AssemblyTrademark("")>

<Assembly: ComVisible(False)>

'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("5d0c8a51-3b1f-4c2e-9a47-6e2f1b7d4c90")>

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version
'      Build Number
'      Revision
'
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DalriZo.Tests")>
