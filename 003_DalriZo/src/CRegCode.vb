' CRegCode: the licence of this copy, a user name and registration code kept under the program's
' registry key (HKCU\Software\Reasonable DalriZo). Verify stands in for the vendor's licence check,
' which is not available here: it refuses every name and code, so no copy counts as registered.
Imports Microsoft.Win32

Public Class CRegCode

    Friend Const REG_KEY As String = "Software\Reasonable DalriZo"

    Private mName As String = ""
    Private mCode As String = ""

    ''' <summary>
    ''' Reads the stored name and code; a missing key leaves both empty.
    ''' </summary>
    Public Sub New()
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(REG_KEY)
        If key IsNot Nothing Then
            mName = CStr(key.GetValue("RegName", ""))
            mCode = CStr(key.GetValue("RegCode", ""))
            key.Close()
        End If
    End Sub

    ''' <summary>
    ''' The registered user's name ("" when none is stored).
    ''' </summary>
    Public ReadOnly Property UserName() As String
        Get
            Return mName
        End Get
    End Property

    Public Function isRegistered() As Boolean
        Return Verify(mName, mCode)
    End Function

    ''' <summary>
    ''' Checks the name and code; only a code the licence check accepts is stored.
    ''' </summary>
    Public Function Register(ByVal name As String, ByVal code As String) As Boolean
        If Not Verify(name.Trim, code.Trim) Then Return False
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(REG_KEY)
        key.SetValue("RegName", name.Trim)
        key.SetValue("RegCode", code.Trim)
        key.Close()
        mName = name.Trim
        mCode = code.Trim
        Return True
    End Function

    ''' <summary>
    ''' Stand-in for the vendor's licence check: refuses every name and code.
    ''' </summary>
    Private Shared Function Verify(ByVal name As String, ByVal code As String) As Boolean
        Return False
    End Function
End Class
