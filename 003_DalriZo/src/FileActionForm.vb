' Builds a fixed dialog in code that collects a target folder. On OK it creates that folder, runs
' DoAction over the rows SearchDB returns for marked files, and closes with Yes. DoAction builds
' each source path from the row's FolderPath and FileName, picks a free name with FreeName, then
' moves or copies the file. A move also records the new location through UpdateFileLocation. Any
' exception stops the loop and shows its message, leaving the dialog open; files handled before
' the failure stay where they were put.
Imports System.IO

''' <summary>
''' Moves or copies the marked files of the session to a folder the user chooses. A name already
''' taken in that folder gets " (2)", " (3)" ... before its extension. After a move the session
''' database holds the new folder and name. Returns Yes when the files were handled.
''' </summary>
Public Class FileActionForm
    Inherits Form

    Public Enum enumOpType
        OpTypeMove
        OpTypeCopy
    End Enum

    Private mOpType As enumOpType
    Private mDB As SearchDB
    Friend txtFolder As New TextBox
    Private WithEvents btnBrowse As New Button
    Friend WithEvents btnOK As New Button
    Private btnCancel As New Button

    Public Sub New(ByVal opType As enumOpType, ByVal db As SearchDB)
        mOpType = opType
        mDB = db
        Text = If(opType = enumOpType.OpTypeMove, "Move marked files", "Copy marked files")
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(420, 110)
        Dim l As New Label
        l.SetBounds(10, 10, 400, 18)
        ' The marked count is read once, when the dialog is built.
        l.Text = String.Format("{0} {1} marked file(s) to this folder:", If(opType = enumOpType.OpTypeMove, "Move", "Copy"), db.GetNumberOfMarkedFile)
        txtFolder.SetBounds(10, 32, 320, 21)
        btnBrowse.SetBounds(335, 31, 75, 23)
        btnBrowse.Text = "Browse..."
        btnOK.SetBounds(254, 75, 75, 25)
        btnOK.Text = "OK"
        btnCancel.SetBounds(335, 75, 75, 25)
        btnCancel.Text = My.Resources.DialogMessage.BT_Cancel
        ' Cancel closes the dialog through its DialogResult property. OK has none, so only
        ' btnOK_Click can close the dialog with Yes.
        btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {l, txtFolder, btnBrowse, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Dim dlg As New FolderBrowserDialog
        If dlg.ShowDialog = DialogResult.OK Then txtFolder.Text = dlg.SelectedPath
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim target As String = txtFolder.Text.Trim
        ' An empty folder box does nothing and leaves the dialog open.
        If target = "" Then Exit Sub
        Try
            ' CreateDirectory also makes missing parent folders, and it does nothing when the
            ' folder already exists.
            Directory.CreateDirectory(target)
            Cursor = Cursors.WaitCursor
            DoAction(target)
            ' Yes, not OK, is what the menu handlers check before reloading the grid.
            DialogResult = DialogResult.Yes
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moves or copies every marked file that still exists into the target folder; returns how
    ''' many were handled.
    ''' </summary>
    Public Function DoAction(ByVal target As String) As Integer
        Dim done As Integer = 0
        For Each row As DataRow In mDB.GetMarkedFiles().Rows
            Dim source As String = Path.Combine(CStr(row("FolderPath")), CStr(row("FileName")))
            ' A marked file that is no longer on disk is skipped without a message and is not
            ' counted.
            If Not File.Exists(source) Then Continue For
            Dim dest As String = FreeName(target, CStr(row("FileName")))
            If mOpType = enumOpType.OpTypeMove Then
                File.Move(source, dest)
                ' The database is updated only after the move succeeds, with the name actually
                ' used, such as "a (2).txt".
                mDB.UpdateFileLocation(CLng(row("FileID")), target, Path.GetFileName(dest))
            Else
                File.Copy(source, dest)
            End If
            done += 1
        Next
        Return done
    End Function

    Private Shared Function FreeName(ByVal folder As String, ByVal name As String) As String
        Dim dest As String = Path.Combine(folder, name)
        Dim n As Integer = 2
        While File.Exists(dest)
            ' The counter goes before the last extension, so a taken "archive.tar.gz" becomes
            ' "archive.tar (2).gz". If "report.txt" and "report (2).txt" both exist, the result is
            ' "report (3).txt".
            dest = Path.Combine(folder, String.Format("{0} ({1}){2}", Path.GetFileNameWithoutExtension(name), n, Path.GetExtension(name)))
            n += 1
        End While
        Return dest
    End Function

End Class
