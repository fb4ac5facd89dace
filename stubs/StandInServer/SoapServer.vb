' Stand-in for the product's web servers: a SOAP 1.1 server on HttpListener, bound to 127.0.0.1.
' The request path picks the service (every SoapService subclass in this program), the SOAPAction
' (or else the body's first element) picks the operation.
Imports System.Net
Imports System.Reflection
Imports System.Text

Public Class SoapServer
    Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private ReadOnly listener As New HttpListener
    Private ReadOnly byPath As New Dictionary(Of String, SoapService)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal port As Integer)
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        For Each t As Type In Assembly.GetExecutingAssembly().GetTypes()
            If t.IsSubclassOf(GetType(SoapService)) AndAlso Not t.IsAbstract Then
                Dim service As SoapService = CType(Activator.CreateInstance(t), SoapService)
                byPath.Add(service.Path, service)
            End If
        Next
    End Sub

    Public ReadOnly Property Services As IEnumerable(Of SoapService)
        Get
            Return byPath.Values
        End Get
    End Property

    Public Sub Start()
        listener.Start()
        listener.BeginGetContext(AddressOf OnContext, Nothing)
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub OnContext(ByVal ar As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(ar)
            listener.BeginGetContext(AddressOf OnContext, Nothing)
        Catch ex As Exception
            Return ' listener closed
        End Try
        Try
            Answer(context)
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString)
        Finally
            context.Response.Close()
        End Try
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim service As SoapService = Nothing
        If Not byPath.TryGetValue(context.Request.Url.AbsolutePath, service) Then
            context.Response.StatusCode = 404
            Return
        End If
        Dim operation As String = "?"
        Dim body As New StringBuilder
        Dim status As Integer = 200
        Using writer As XmlWriter = XmlWriter.Create(body, New XmlWriterSettings With {.OmitXmlDeclaration = True})
            writer.WriteStartElement("soap", "Envelope", SoapNs)
            writer.WriteStartElement("soap", "Body", SoapNs)
            Try
                Dim request As New XmlDocument
                request.XmlResolver = Nothing
                request.Load(context.Request.InputStream)
                Dim ns As New XmlNamespaceManager(request.NameTable)
                ns.AddNamespace("soap", SoapNs)
                Dim call1 As XmlElement = CType(request.SelectSingleNode("/soap:Envelope/soap:Body/*", ns), XmlElement)
                operation = OperationName(context.Request.Headers("SOAPAction"), service, call1)
                Dim result As New StringBuilder
                Using resultWriter As XmlWriter = XmlWriter.Create(result, New XmlWriterSettings With {.ConformanceLevel = ConformanceLevel.Fragment})
                    resultWriter.WriteStartElement(operation & "Response", service.Namespace)
                    service.Invoke(operation, call1, resultWriter)
                    resultWriter.WriteEndElement()
                End Using
                writer.WriteRaw(result.ToString)
            Catch ex As Exception
                status = 500
                writer.WriteStartElement("soap", "Fault", SoapNs)
                writer.WriteElementString("faultcode", "soap:Server")
                writer.WriteElementString("faultstring", ex.Message)
                writer.WriteEndElement()
            End Try
            writer.WriteEndElement()
            writer.WriteEndElement()
        End Using
        Console.WriteLine(DateTime.Now.ToString("HH:mm:ss") & " " & service.Path & " " & operation & " " & status)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" & body.ToString)
        context.Response.StatusCode = status
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>"http://tempuri.org/HelloWorld" with namespace "http://tempuri.org/" gives "HelloWorld".</summary>
    Private Shared Function OperationName(ByVal soapAction As String, ByVal service As SoapService, ByVal call1 As XmlElement) As String
        Dim action As String = If(soapAction, "").Trim(""""c)
        If action.StartsWith(service.Namespace) AndAlso action.Length > service.Namespace.Length Then
            Return action.Substring(service.Namespace.Length).TrimStart("/"c)
        End If
        If call1 Is Nothing Then Throw New InvalidOperationException("No operation in the SOAP body")
        Return call1.LocalName
    End Function
End Class
