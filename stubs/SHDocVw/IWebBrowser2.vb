' Stand-in for Internet Explorer's interop assembly SHDocVw: the browser interfaces TortaLor calls.
' Whatever plays the browser (here the example host in stubs/ExampleHost) implements them.

''' <summary>The browser window: Navigate opens a URL in it, ShowBrowserBar shows or hides a band.</summary>
Public Interface IWebBrowser2
    Sub Navigate(ByVal URL As String, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object)
    ''' <summary>pvaClsid is the band's CLSID as a string ("{...}"); pvarShow True shows, False hides.</summary>
    Sub ShowBrowserBar(ByRef pvaClsid As Object, ByRef pvarShow As Object, ByRef pvarSize As Object)
End Interface

''' <summary>The browser object that Internet Explorer hands to a helper object's SetSite.</summary>
Public Interface InternetExplorer
    Inherits IWebBrowser2
End Interface
