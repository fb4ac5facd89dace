' Fills a SHELLEXECUTEINFO record with the path and the "properties" verb and passes it to
' ShellExecuteEx. Only when shell32 or its entry point cannot be loaded does it fall back to a
' message box built from FileInfo.
Imports System.Runtime.InteropServices

''' <summary>
''' Shows the shell's Properties sheet of a file. Where the shell is missing (not Windows), a
''' message box lists the file's properties instead.
''' </summary>
Public Class PropPage

    ''' <summary>
    ''' Field order follows the Win32 SHELLEXECUTEINFO record, because the structure is passed by
    ''' reference to native code.
    ''' </summary>
    Private Structure SHELLEXECUTEINFO
        Dim cbSize As Integer
        Dim fMask As UInteger
        Dim hwnd As IntPtr
        Dim lpVerb As String
        Dim lpFile As String
        Dim lpParameters As String
        Dim lpDirectory As String
        Dim nShow As Integer
        Dim hInstApp As IntPtr
        Dim lpIDList As IntPtr
        Dim lpClass As String
        Dim hkeyClass As IntPtr
        Dim dwHotKey As UInteger
        Dim hIcon As IntPtr
        Dim hProcess As IntPtr
    End Structure

    Private Const SW_SHOW As Integer = 5
    Private Const SEE_MASK_INVOKEIDLIST As UInteger = 12

    Private Declare Auto Function ShellExecuteEx Lib "shell32" (ByRef SEI As SHELLEXECUTEINFO) As Boolean

    Public Shared Sub ShowProperties(ByVal hwnd As Integer, ByVal path As String)
        Dim sei As New SHELLEXECUTEINFO
        ' cbSize must hold the marshalled size of the record, which the shell checks before it
        ' reads the rest.
        sei.cbSize = Marshal.SizeOf(sei)
        sei.fMask = SEE_MASK_INVOKEIDLIST
        sei.hwnd = New IntPtr(hwnd)
        sei.lpVerb = "properties"
        sei.lpFile = path
        sei.nShow = SW_SHOW
        Try
            ShellExecuteEx(sei)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Dim fi As New IO.FileInfo(path)
            ' vbCrLf is argument {1}, used twice to leave a blank line after the name; {3:N0}
            ' groups the size, so 1234567 shows as 1,234,567 in an English culture.
            MsgBox(String.Format("{0}{1}{1}Folder: {2}{1}Size: {3:N0} bytes{1}Created: {4}{1}Modified: {5}{1}Accessed: {6}{1}Attributes: {7}", _
                fi.Name, vbCrLf, fi.DirectoryName, fi.Length, fi.CreationTime, fi.LastWriteTime, fi.LastAccessTime, fi.Attributes), _
                MsgBoxStyle.Information, fi.Name)
        End Try
    End Sub
End Class
