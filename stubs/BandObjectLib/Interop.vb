' Stand-in for BandObjectLib's interop declarations: the band attribute and style, the key
' message passed to TranslateAcceleratorIO, and the site interfaces.

<Flags()> _
Public Enum BandObjectStyle As Integer
    Vertical = 1
    Horizontal = 2
    ExplorerToolbar = 4
    TaskbarToolBar = 8
End Enum

''' <summary>Names a band and its kind for registration.</summary>
<AttributeUsage(AttributeTargets.Class)> _
Public Class BandObjectAttribute
    Inherits Attribute

    Public Sub New(ByVal name As String, ByVal style As BandObjectStyle)
        Me.Name = name
        Me.Style = style
    End Sub

    Public ReadOnly Property Name As String
    Public ReadOnly Property Style As BandObjectStyle
    Public Property HelpText As String
End Class

''' <summary>A window message as the browser's message loop holds it (Win32 MSG).</summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure MSG
    Public hwnd As IntPtr
    Public message As UInteger
    Public wParam As UInteger
    Public lParam As Integer
    Public time As UInteger
    Public pt As Point
End Structure

''' <summary>Lets the browser hand an object its site (Win32 IObjectWithSite).</summary>
<ComImport(), Guid("FC4801A3-2BA9-11CF-A229-00AA003D7352"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Public Interface IObjectWithSite
    Sub SetSite(<MarshalAs(UnmanagedType.IUnknown)> ByVal pUnkSite As Object)
    Sub GetSite(ByRef riid As Guid, <MarshalAs(UnmanagedType.IUnknown)> ByRef ppvSite As Object)
End Interface

''' <summary>The site's side of focus: a band tells it when it gets (1) or loses (0) the focus.</summary>
Public Interface IInputObjectSite
    Sub OnFocusChangeIS(ByVal punkObj As Object, ByVal fSetFocus As Integer)
End Interface
