Imports Microsoft.Win32

''' <summary>
''' Tip of the day: the tips (Tip1, Tip2, ... in this form's resources) are shown in turn, and
''' the next opening goes on where this one stopped.
''' </summary>
Public Class frmTip

    Private ReadOnly mTips As New List(Of String)
    Private mCurrent As Integer

    Private Sub frmTip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmTip))
        Dim tip As String = resources.GetString("Tip1")
        While tip IsNot Nothing
            mTips.Add(tip)
            tip = resources.GetString("Tip" & (mTips.Count + 1))
        End While
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(CRegCode.REG_KEY)
        mCurrent = CInt(key.GetValue("NextTip", 0)) - 1
        key.Close()
        ShowNextTip()
    End Sub

    Private Sub ShowNextTip()
        mCurrent = (mCurrent + 1) Mod mTips.Count
        lblTip.Text = mTips(mCurrent)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(CRegCode.REG_KEY)
        key.SetValue("NextTip", (mCurrent + 1) Mod mTips.Count)
        key.Close()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ShowNextTip()
    End Sub
End Class
