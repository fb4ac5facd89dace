Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace prineRo

    ''' <summary>
    ''' SOAP client for the file-info service: it keeps, per download URL, the MD5 hash and size
    ''' that DalriZo uploads after a download, and gives them back before the next download of the
    ''' same URL. The endpoint is read from application settings.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")> _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            Me.Url = Global.DalriZo.My.MySettings.Default.DalriZo_prineRo_Service
        End Sub

        ''' <summary>
        ''' "name,hash,date,size" of the file last uploaded for this URL, or "" when none is known.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFileInfoByUrl", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetFileInfoByUrl(ByVal url As String) As String
            Dim results() As Object = Me.Invoke("GetFileInfoByUrl", New Object() {url})
            Return CType(results(0), String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpLoadHash", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub UpLoadHash(ByVal url As String, ByVal hash As String, ByVal size As Long)
            Me.Invoke("UpLoadHash", New Object() {url, hash, size})
        End Sub
    End Class

End Namespace
