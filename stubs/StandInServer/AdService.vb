' Stand-in for the ad web service (DalriZoAdServer.Service1: HelloWorld, GetDalrizoAdDetial).
' Ads come from ads.xml beside the program; each request for the same language, version and type
' gets the next ad of that kind in turn.
Public Class AdService
    Inherits SoapService

    Private ReadOnly ads As New XmlDocument
    Private ReadOnly turns As New Dictionary(Of String, Integer)

    Public Sub New()
        ads.Load(System.IO.Path.Combine(DataFolder, "ads.xml"))
    End Sub

    Public Overrides ReadOnly Property Path As String
        Get
            Return "/DalriZoAdServer/Service1.asmx"
        End Get
    End Property

    Public Overrides Sub Invoke(ByVal operation As String, ByVal request As XmlElement, ByVal result As XmlWriter)
        Select Case operation
            Case "HelloWorld"
                WriteResult(result, operation, "Hello World")
            Case "GetDalrizoAdDetial"
                Dim ad As XmlElement = PickAd(Arg(request, "AdLanguage"), Arg(request, "DalriZoVersion"), Arg(request, "AdType"), CInt(Arg(request, "AdPriority")))
                result.WriteStartElement(operation & "Result", [Namespace])
                result.WriteElementString("AdId", [Namespace], ad.GetAttribute("id"))
                result.WriteElementString("AdText", [Namespace], ad.SelectSingleNode("text").InnerText)
                result.WriteElementString("AdImageUrl", [Namespace], ad.SelectSingleNode("image").InnerText)
                result.WriteElementString("AdLink", [Namespace], ad.SelectSingleNode("link").InnerText)
                result.WriteEndElement()
            Case Else
                Throw New NotSupportedException("Unknown operation " & operation)
        End Select
    End Sub

    ''' <summary>
    ''' Ads of the language (en-us when the language has none), version and type; those of the
    ''' asked priority when there are any; one after the other on each call.
    ''' </summary>
    Private Function PickAd(ByVal language As String, ByVal version As String, ByVal adType As String, ByVal priority As Integer) As XmlElement
        Dim fits As List(Of XmlElement) = Matching(language, version, adType)
        If fits.Count = 0 Then fits = Matching("en-us", version, adType)
        If fits.Count = 0 Then Throw New ArgumentException("No ad for " & language & "/" & version & "/" & adType)
        Dim sameRank As List(Of XmlElement) = fits.FindAll(Function(a) CInt(a.GetAttribute("priority")) = priority)
        If sameRank.Count > 0 Then fits = sameRank
        Dim key As String = (language & "/" & version & "/" & adType & "/" & priority).ToLowerInvariant
        SyncLock turns
            Dim turn As Integer = 0
            turns.TryGetValue(key, turn)
            turns(key) = turn + 1
            Return fits(turn Mod fits.Count)
        End SyncLock
    End Function

    Private Function Matching(ByVal language As String, ByVal version As String, ByVal adType As String) As List(Of XmlElement)
        Dim found As New List(Of XmlElement)
        For Each ad As XmlElement In ads.SelectNodes("/ads/ad")
            If String.Equals(ad.GetAttribute("language"), language, StringComparison.OrdinalIgnoreCase) _
                AndAlso ad.GetAttribute("version") = version AndAlso ad.GetAttribute("type") = adType Then
                found.Add(ad)
            End If
        Next
        Return found
    End Function
End Class
