Imports Microsoft.Win32

''' <summary>
''' Edition and registration helpers used by the main window.
''' </summary>
Public Class RegHelper

    Public Enum FinalEdition
        Free
        Home
        Enterprise
    End Enum

    Private Const ORDER_PAGE As String = "http://www.vendor.example/buy.aspx"

    ''' <summary>
    ''' The edition this copy runs as: the edition setting counts only for a registered copy,
    ''' every other copy is the free edition.
    ''' </summary>
    Public Shared Function GetEdition() As FinalEdition
        If Not RegCodeHelper.isRegistered() Then Return FinalEdition.Free
        Select Case My.Settings.Edition
            Case "H"
                Return FinalEdition.Home
            Case "E"
                Return FinalEdition.Enterprise
            Case Else
                Return FinalEdition.Free
        End Select
    End Function

    ''' <summary>
    ''' Opens the order page in the default browser.
    ''' </summary>
    Public Shared Sub BuyOnline()
        modHelp.OpenDocument(ORDER_PAGE)
    End Sub

    ''' <summary>
    ''' Writes the edition and registration state under the program's registry key.
    ''' </summary>
    Public Shared Sub SendRegInfo()
        Try
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(CRegCode.REG_KEY)
            key.SetValue("Edition", GetEdition().ToString)
            key.SetValue("Registered", IIf(RegCodeHelper.isRegistered(), 1, 0))
            key.Close()
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub
End Class
