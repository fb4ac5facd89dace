' Stand-in for Internet Explorer's browser object: ShowBrowserBar creates the band whose CLSID it
' is given (a BandObject of the TortaLor assembly with that Guid) and shows it in the window;
' Navigate shows and prints the URL; focus changes of a band decide which band gets Tab and F6.
Imports BandObjectLib

Public Class HostBrowser
    Implements SHDocVw.InternetExplorer, IInputObjectSite

    Public ReadOnly Window As New BrowserWindow(Me)
    Private ReadOnly bands As New Dictionary(Of Guid, BandObject)
    Private focusedBand As BandObject

    ''' <summary>The URL of the page shown last.</summary>
    Public Property LocationURL As String

    Public Sub Navigate(ByVal URL As String, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object) Implements SHDocVw.IWebBrowser2.Navigate
        Console.WriteLine("Navigate: " & URL)
        Console.Out.Flush()
        LocationURL = URL
        Window.ShowPage(URL)
    End Sub

    Public Sub ShowBrowserBar(ByRef pvaClsid As Object, ByRef pvarShow As Object, ByRef pvarSize As Object) Implements SHDocVw.IWebBrowser2.ShowBrowserBar
        Dim clsid As New Guid(CStr(pvaClsid))
        Dim band As BandObject = Nothing
        If Not bands.TryGetValue(clsid, band) Then
            If Not CBool(pvarShow) Then Return
            Dim bandType As Type = Array.Find(GetType(TortaLor.ToolbarBHO).Assembly.GetTypes(), _
                Function(t) t.IsSubclassOf(GetType(BandObject)) AndAlso t.GUID = clsid)
            band = CType(Activator.CreateInstance(bandType), BandObject)
            band.SetSite(Me)
            bands.Add(clsid, band)
            Window.AddBand(band)
        End If
        band.Visible = CBool(pvarShow)
    End Sub

    Public Sub OnFocusChangeIS(ByVal punkObj As Object, ByVal fSetFocus As Integer) Implements IInputObjectSite.OnFocusChangeIS
        focusedBand = If(fSetFocus <> 0, CType(punkObj, BandObject), Nothing)
    End Sub

    ''' <summary>Gives Tab and F6 to the band that has the focus first, as the browser does.</summary>
    Public Function TranslateKey(ByVal hwnd As IntPtr, ByVal key As Keys) As Boolean
        Dim code As Keys = key And Keys.KeyCode
        If focusedBand Is Nothing OrElse (code <> Keys.Tab AndAlso code <> Keys.F6) Then Return False
        Dim msg As New MSG With {.hwnd = hwnd, .message = &H100, .wParam = CUInt(code)}
        Return focusedBand.TranslateAcceleratorIO(msg) = 0
    End Function
End Class
