' Browser helper object that registers itself with the browser and forces a toolbar band to appear
' once it is attached to a browser window. Registration and unregistration run when the assembly
' is registered for COM, writing or removing the class GUID under the machine-wide helper-object
' key. The browser calls SetSite with its window object, which is kept in the explorer field and
' used both by GetSite and to show the band.
Imports BandObjectLib
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

<Guid("742677E4-86AC-4FAC-A004-8C7DB1DD84A5")> _
Public Class ToolbarBHO
    Implements IObjectWithSite
    Dim explorer As SHDocVw.InternetExplorer
    Const BHOKeyName As String = _
      "Software\\Microsoft\\Windows\\CurrentVersion\\" + _
      "Explorer\\Browser Helper Objects"


    <ComRegisterFunction()> _
    Public Shared Sub RegisterBHO(ByVal t As Type)
        Dim bhoKey As RegistryKey = _
           Registry.LocalMachine.OpenSubKey(BHOKeyName, True)

        If bhoKey Is Nothing Then
            bhoKey = Registry.LocalMachine.CreateSubKey(BHOKeyName)
        End If

        ' The "B" format gives the GUID in braces, the form used for the subkey name.
        Dim guidString As String = t.GUID.ToString("B")

        Dim bhoItemKey As RegistryKey = bhoKey.OpenSubKey(guidString, True)

        If bhoItemKey Is Nothing Then
            bhoItemKey = bhoKey.CreateSubKey(guidString)
        End If

        ' NoExplorer set to 1 keeps the helper from loading in the file explorer, so it runs only
        ' in the browser.
        Dim name As String = "NoExplorer"
        Dim value As Object = 1

        bhoItemKey.SetValue(name, value)

        bhoKey.Close()
        bhoItemKey.Close()
    End Sub

    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterBHO(ByVal t As Type)
        Dim bhoKey As RegistryKey = _
           Registry.LocalMachine.OpenSubKey(BHOKeyName, True)
        Dim guidString As String = t.GUID.ToString("B")

        If bhoKey IsNot Nothing Then
            ' False means no exception is thrown when the GUID subkey is already gone.
            bhoKey.DeleteSubKey(guidString, False)
            bhoKey.Close()
        End If
    End Sub

    Public Sub GetSite(ByRef riid As System.Guid, ByRef ppvSite As Object) Implements BandObjectLib.IObjectWithSite.GetSite
        Dim pUnk As IntPtr = _
         Marshal.GetIUnknownForObject(explorer)

        Dim ppv As IntPtr
        Marshal.QueryInterface(pUnk, riid, ppv)
        ppvSite = Marshal.GetObjectForIUnknown(ppv)

        ' Balances the references added by QueryInterface and by GetIUnknownForObject on the browser.
        Marshal.Release(ppv)
        Marshal.Release(pUnk)
    End Sub

    Public Sub SetSite(ByVal pUnkSite As Object) Implements BandObjectLib.IObjectWithSite.SetSite
        ' The browser passes Nothing when detaching; that case is skipped, so the explorer field
        ' keeps the old window.
        If pUnkSite IsNot Nothing Then
            explorer = CType(pUnkSite, SHDocVw.InternetExplorer)
            ShowBrowserBar(True)
        End If
    End Sub

    Private Sub ShowBrowserBar(ByVal bShow As Object)
        Dim bandGuid As New Guid("C9A6357B-25CC-4bcf-96C1-78736985D413")
        Dim guid As Object = bandGuid.ToString("B")

        Dim show As Object = bShow
        Dim visible As Object = Nothing

        ' When showing, the band is first passed False in the show argument and then shown with
        ' the second call, so it ends up hidden and then shown again.
        If (CBool(bShow)) Then
            Dim setFocus As Object = False
            CType(explorer, SHDocVw.IWebBrowser2).ShowBrowserBar(guid, setFocus, visible)
        End If
        CType(explorer, SHDocVw.IWebBrowser2).ShowBrowserBar(guid, show, visible)
    End Sub
End Class
