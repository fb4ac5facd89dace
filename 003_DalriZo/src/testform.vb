' Test form for shell and NTFS file operations. One button picks a file into TextBox1. Another
' passes that path, plus the same path with ".hl" appended, to NTFSFileHelper.HardLinkReplace. A
' third opens the shell Properties dialog for a fixed folder through ShellExecuteEx.
Imports System.Management
Imports System.Runtime.InteropServices

Public Class testform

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
    Private Const SW_SHOW = 5
    Private Const SEE_MASK_INVOKEIDLIST = 12


    Private Declare Function ShellExecuteEx Lib "shell32" Alias "ShellExecuteExA" (ByRef SEI As SHELLEXECUTEINFO) As Integer

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim opf As New OpenFileDialog
        opf.ShowDialog()
        ' If the dialog is cancelled, FileName is an empty string, so TextBox1 is cleared.
        TextBox1.Text = opf.FileName

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        NTFSFileHelper.HardLinkReplace(TextBox1.Text, TextBox1.Text + ".hl")

    End Sub

    Private Sub testform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim SEI As SHELLEXECUTEINFO
        SEI = New SHELLEXECUTEINFO()

        SEI.cbSize = Marshal.SizeOf(SEI)
        SEI.lpVerb = "properties"
        SEI.lpFile = "D:\Downloads"
        SEI.nShow = SW_SHOW
        ' This is the same request showPro builds on TestForm1: the properties verb with the
        ' invoke-ID-list flag.
        SEI.fMask = SEE_MASK_INVOKEIDLIST

        ' The Integer result is shown directly; ShellExecuteEx returns nonzero on success and zero
        ' on failure.
        MessageBox.Show(ShellExecuteEx(SEI))
    End Sub
End Class
