' Stand-in for BandObjectLib's BandObject: a UserControl that a browser hosts as a band.
' The browser that creates the band gives it its site with SetSite; the site is the browser
' (SHDocVw.IWebBrowser2), which Explorer returns, and is told when the band gets or loses focus.

''' <summary>A band window shown by the browser; derive from it and set MinSize.</summary>
Public Class BandObject
    Inherits UserControl
    Implements IObjectWithSite

    Private site As Object

    ''' <summary>The browser hosting the band; Navigate opens a page in it.</summary>
    Protected ReadOnly Property Explorer As SHDocVw.IWebBrowser2
        Get
            Return TryCast(site, SHDocVw.IWebBrowser2)
        End Get
    End Property

    ''' <summary>The smallest size the browser gives the band.</summary>
    Public Property MinSize As Size

    ''' <summary>
    ''' Called by the browser with a key message while the band has the focus. 0 means the band
    ''' used the key, 1 that it did not.
    ''' </summary>
    Public Overridable Function TranslateAcceleratorIO(ByRef msg As MSG) As Integer
        Return 1
    End Function

    Public Sub SetSite(ByVal pUnkSite As Object) Implements IObjectWithSite.SetSite
        site = pUnkSite
    End Sub

    Public Sub GetSite(ByRef riid As Guid, ByRef ppvSite As Object) Implements IObjectWithSite.GetSite
        ppvSite = site
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        If TypeOf site Is IInputObjectSite Then CType(site, IInputObjectSite).OnFocusChangeIS(Me, 1)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        If TypeOf site Is IInputObjectSite Then CType(site, IInputObjectSite).OnFocusChangeIS(Me, 0)
    End Sub
End Class
