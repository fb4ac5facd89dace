Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

''' <summary>
''' Internet Explorer's download manager while DalriZo has written this CLSID to IE's DownloadUI
''' value. Each download IE starts is handed to DalriZo's main window as "url=size" in a
''' WM_COPYDATA message; DalriZo opens its pre-download dialog and asks the server for the size,
''' which is not known yet here (0).
''' </summary>
<ComVisible(True)> _
<Guid("9BE66CC0-1DD1-11B2-8617-E3A3ED26E3B0")> _
<ClassInterface(ClassInterfaceType.None)> _
<ProgId("TortaLor.DownloadManager")> _
Public Class DownloadManager
    Implements IDownloadManager

    Const WM_COPYDATA As Integer = &H4A
    Const S_OK As Long = 0
    ''' <summary>Any failure lets IE download the file itself.</summary>
    Const E_FAIL As Long = &H80004005L
    ''' <summary>The title of DalriZo's main window.</summary>
    Const DALRIZO_WINDOW As String = "DalriZo 2011"

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    Private Declare Unicode Function FindWindow Lib "user32.dll" Alias "FindWindowW" _
        (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    Private Declare Unicode Function SendMessage Lib "user32.dll" Alias "SendMessageW" _
        (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As COPYDATASTRUCT) As IntPtr

    Public Function Download(ByVal pmk As IMoniker, ByVal pbc As IBindCtx, ByVal dwBindVerb As UInteger, ByVal grfBINDF As Integer, ByRef pBindInfo As System.IntPtr, ByVal pszHeaders As String, ByVal pszRedir As String, ByVal uiCP As UInteger) As Long Implements IDownloadManager.Download
        Dim text As IntPtr = IntPtr.Zero
        Try
            Dim url As String = Nothing
            pmk.GetDisplayName(pbc, Nothing, url)
            Dim hWnd As IntPtr = FindWindow(Nothing, DALRIZO_WINDOW)
            If hWnd = IntPtr.Zero Then Return E_FAIL

            ' DalriZo reads lpData as an ANSI string.
            Dim data As String = url & "=0"
            text = Marshal.StringToHGlobalAnsi(data)
            Dim cds As New COPYDATASTRUCT
            cds.cbData = System.Text.Encoding.Default.GetByteCount(data) + 1
            cds.lpData = text
            If SendMessage(hWnd, WM_COPYDATA, IntPtr.Zero, cds) = IntPtr.Zero Then Return E_FAIL
            Return S_OK
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return E_FAIL
        Finally
            If text <> IntPtr.Zero Then Marshal.FreeHGlobal(text)
        End Try
    End Function
End Class
