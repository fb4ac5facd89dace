' Opens the Windows shell Properties dialog for a path by filling a SHELLEXECUTEINFO structure and
' passing it to ShellExecuteEx with the "properties" verb. The button handler passes a fixed
' folder path to showPro, which builds the structure, calls the API and shows any .NET exception
' text in a message box.
Imports System.Management
Imports System.Runtime.InteropServices

Public Class TestForm1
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
    Private Const SEE_MASK_NOCLOSEPROCESS As Short = 64
    Private Const SEE_MASK_FLAG_NO_UI As Short = &H400
    Private Const SW_SHOW = 5
    Private Const SEE_MASK_INVOKEIDLIST = 12


    Private Declare Function ShellExecuteEx Lib "shell32" Alias "ShellExecuteExA" (ByRef SEI As SHELLEXECUTEINFO) As Integer

    Public Function showPro(ByVal path As String)
        Try
            Dim SEI As SHELLEXECUTEINFO
            SEI = New SHELLEXECUTEINFO()

            ' cbSize must equal the marshalled size of the structure, so it is measured with
            ' Marshal.SizeOf rather than written as a constant.
            SEI.cbSize = Marshal.SizeOf(SEI)
            SEI.lpVerb = "properties"

            SEI.lpFile = path
            SEI.nShow = SW_SHOW
            ' The invoke-ID-list flag makes the shell run the verb through the item's context
            ' menu, which is how "properties" is reached.
            SEI.fMask = SEE_MASK_INVOKEIDLIST

            ShellExecuteEx(SEI)


        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        showPro("D:\test002")

    End Sub
End Class
