' Stand-in for Internet Explorer's window: bands on top, the address of the page below them.
Public Class BrowserWindow
    Inherits Form

    Private ReadOnly browser As HostBrowser
    Private ReadOnly address As New TextBox With {.Dock = DockStyle.Top, .ReadOnly = True}
    Private ReadOnly page As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New(ByVal browser As HostBrowser)
        Me.browser = browser
        Text = "Example host (Internet Explorer stand-in)"
        ClientSize = New Size(700, 160)
        Controls.Add(page)
        Controls.Add(address)
    End Sub

    Public Sub AddBand(ByVal band As BandObjectLib.BandObject)
        band.Dock = DockStyle.Top
        band.Height = band.MinSize.Height
        Controls.Add(band)
        If ClientSize.Width < band.MinSize.Width Then ClientSize = New Size(band.MinSize.Width, ClientSize.Height)
    End Sub

    Public Sub ShowPage(ByVal url As String)
        address.Text = url
        ' No page is loaded here; the label only shows the URL, where Internet Explorer displays
        ' the page itself.
        page.Text = "Page: " & url
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If browser.TranslateKey(msg.HWnd, keyData) Then Return True
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
End Class
