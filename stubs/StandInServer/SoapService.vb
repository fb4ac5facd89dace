' Stand-in for the product's web servers: one SOAP 1.1 web service of the stand-in server.
' To add a service, add one file with a class that inherits SoapService and has a constructor
' without parameters; SoapServer finds it by reflection and serves it under its Path.
Public MustInherit Class SoapService

    ''' <summary>URL path the client's setting points at, e.g. "/DalriZoAdServer/Service1.asmx".</summary>
    Public MustOverride ReadOnly Property Path As String

    ''' <summary>
    ''' XML namespace of the service (the proxy's WebServiceBinding Namespace); a web service's
    ''' default, http://tempuri.org/, unless the service names another.
    ''' </summary>
    Public Overridable ReadOnly Property [Namespace] As String
        Get
            Return "http://tempuri.org/"
        End Get
    End Property

    ''' <summary>
    ''' Answers one operation. request is the operation's element in the SOAP body; write the
    ''' children of the &lt;operationResponse&gt; element to result (e.g. with WriteResult).
    ''' Throw to send a SOAP fault; an unknown operation throws NotSupportedException.
    ''' </summary>
    Public MustOverride Sub Invoke(ByVal operation As String, ByVal request As XmlElement, ByVal result As XmlWriter)

    ''' <summary>Text of the request's parameter element, or Nothing when it is absent.</summary>
    Protected Function Arg(ByVal request As XmlElement, ByVal name As String) As String
        For Each child As XmlNode In request.ChildNodes
            If child.NodeType = XmlNodeType.Element AndAlso child.LocalName = name Then Return child.InnerText
        Next
        Return Nothing
    End Function

    ''' <summary>Writes &lt;operationResult&gt;value&lt;/operationResult&gt; for a simple result.</summary>
    Protected Sub WriteResult(ByVal result As XmlWriter, ByVal operation As String, ByVal value As String)
        result.WriteElementString(operation & "Result", [Namespace], value)
    End Sub

    ''' <summary>Folder of the server's data files (next to the program).</summary>
    Protected Shared ReadOnly Property DataFolder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property
End Class
