''' <summary>
''' Fills the ad area of the download dialogs. Its close mark folds the area away by raising
''' OnPanelResize(False), on which the dialog takes the area's height off its own.
''' </summary>
Public Class AdPanel
    Inherits System.Windows.Forms.UserControl

    Public Event OnPanelResize(ByVal expand As Boolean)

    Private WithEvents CloseLabel As New Label

    Public Sub New()
        Me.Dock = DockStyle.Fill
        CloseLabel.Text = "x"
        CloseLabel.AutoSize = True
        CloseLabel.Cursor = Cursors.Hand
        CloseLabel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        CloseLabel.Location = New Point(Me.Width - 16, 0)
        Me.Controls.Add(CloseLabel)
    End Sub

    Private Sub CloseLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseLabel.Click
        CloseLabel.Visible = False
        RaiseEvent OnPanelResize(False)
    End Sub
End Class
