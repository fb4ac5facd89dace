' Stand-in for DalriZo's version web service (DalriZoService.Service: GetVersionNumber).
' The latest version on offer is read from versions.xml beside the program at every call.
Public Class VersionService
    Inherits SoapService

    Public Overrides ReadOnly Property Path As String
        Get
            Return "/DalriZoService/Service.asmx"
        End Get
    End Property

    Public Overrides Sub Invoke(ByVal operation As String, ByVal request As XmlElement, ByVal result As XmlWriter)
        If operation <> "GetVersionNumber" Then Throw New NotSupportedException("Unknown operation " & operation)
        Dim versions As New XmlDocument
        versions.Load(System.IO.Path.Combine(DataFolder, "versions.xml"))
        WriteResult(result, operation, versions.SelectSingleNode("/versions/latest").InnerText.Trim)
    End Sub
End Class
