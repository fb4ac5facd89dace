''' <summary>
''' Shows an InstantSearchGuider panel in a dialog: Load subscribes to the panel's next and close
''' events before adding it, and the close event records in settings that the guide was shown, then
''' closes the dialog.
''' </summary>
Public Class DlgGuidSetting
    Dim panelInstant As New InstantSearchGuider

    Sub New()
        InitializeComponent()
    End Sub

    Private Sub DlgGuidSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AddHandler Me.panelInstant.OnNext, AddressOf Me.OnNext
        AddHandler Me.panelInstant.OnClose, AddressOf Me.OnClose
        Me.Controls.Add(panelInstant)
    End Sub

    Private Sub OnNext(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub OnClose(ByVal sender As Object, ByVal e As EventArgs)
        ' Saving right away keeps the flag that the guide was shown across restarts.
        My.Settings.HavePopoutGuid = True
        My.Settings.Save()
        Me.Close()
    End Sub

End Class
