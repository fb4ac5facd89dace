' Stand-in for the newsletter web service (com.respread.service.SpreadWebService: addSubscriberByEmail).
' Subscribers are kept in subscribers.xml beside the program, one entry per list and address;
' adding an address already on the list answers False.
Public Class NewsletterService
    Inherits SoapService

    Private Shared ReadOnly StoreLock As New Object

    Public Overrides ReadOnly Property Path As String
        Get
            Return "/spread/service.asmx"
        End Get
    End Property

    Public Overrides ReadOnly Property [Namespace] As String
        Get
            Return "http://spread.cyrilio.com/"
        End Get
    End Property

    Public Shared ReadOnly Property StoreFile As String
        Get
            Return System.IO.Path.Combine(DataFolder, "subscribers.xml")
        End Get
    End Property

    Public Overrides Sub Invoke(ByVal operation As String, ByVal request As XmlElement, ByVal result As XmlWriter)
        If operation <> "addSubscriberByEmail" Then Throw New NotSupportedException("Unknown operation " & operation)
        Dim email As String = Arg(request, "subscriberEmail")
        Dim list As String = Arg(request, "subscription")
        If String.IsNullOrEmpty(email) OrElse String.IsNullOrEmpty(list) Then Throw New ArgumentException("subscriberEmail and subscription are required")
        WriteResult(result, operation, If(Add(list, email.Trim.ToLowerInvariant, Arg(request, "loginEmail"), Arg(request, "optInType")), "true", "false"))
    End Sub

    Private Shared Function Add(ByVal list As String, ByVal email As String, ByVal account As String, ByVal optIn As String) As Boolean
        SyncLock StoreLock
            Dim store As New XmlDocument
            If File.Exists(StoreFile) Then store.Load(StoreFile) Else store.AppendChild(store.CreateElement("subscribers"))
            For Each s As XmlElement In store.DocumentElement.SelectNodes("subscriber")
                If s.GetAttribute("list") = list AndAlso s.GetAttribute("email") = email Then Return False
            Next
            Dim entry As XmlElement = store.CreateElement("subscriber")
            entry.SetAttribute("list", list)
            entry.SetAttribute("email", email)
            entry.SetAttribute("account", account)
            entry.SetAttribute("optIn", optIn)
            entry.SetAttribute("added", DateTime.UtcNow.ToString("s"))
            store.DocumentElement.AppendChild(entry)
            store.Save(StoreFile)
            Return True
        End SyncLock
    End Function
End Class
