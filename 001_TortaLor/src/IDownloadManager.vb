' Declares, for COM interop, an existing unmanaged interface identified by its GUID that a host
' can call to pass a download to custom code. Its one method returns the native result code
' instead of throwing.
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.InteropServices

<ComImport()> _
<ComVisible(True)> _
<Guid("988934A4-064B-11D3-BB80-00104B35E7F9")> _
<InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IDownloadManager
   <PreserveSig()> _
   Function Download(ByVal pmk As IMoniker, ByVal pbc As IBindCtx, <[In](), MarshalAs(UnmanagedType.U4)> ByVal dwBindVerb As UInteger, <[In]()> ByVal grfBINDF As Integer, ByRef pBindInfo As System.IntPtr, <[In](), MarshalAs(UnmanagedType.LPWStr)> ByVal pszHeaders As String, <[In](), MarshalAs(UnmanagedType.LPWStr)> ByVal pszRedir As String, <[In](), MarshalAs(UnmanagedType.U4)> ByVal uiCP As UInteger) As Long

End Interface
