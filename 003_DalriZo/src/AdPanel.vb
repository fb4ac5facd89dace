''' <summary>
''' Fills the ad area of the download dialogs. Its close button folds the area away by raising
''' OnPanelResize(False), on which the dialog takes the area's height off its own.
''' </summary>
Public Class AdPanel
    Inherits System.Windows.Forms.UserControl

    Public Event OnPanelResize(ByVal expand As Boolean)

    Private WithEvents CloseButton As New Button

    Public Sub New()
        Me.Dock = DockStyle.Fill
        CloseButton.Text = "x"
        CloseButton.FlatStyle = FlatStyle.Flat
        CloseButton.Size = New Size(18, 18)
        CloseButton.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        CloseButton.Location = New Point(Me.Width - CloseButton.Width, 0)
        Me.Controls.Add(CloseButton)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        CloseButton.Enabled = False
        RaiseEvent OnPanelResize(False)
    End Sub
End Class
