' Stand-in for the product's web servers: starts the SOAP stand-in server on 127.0.0.1.
' Usage: StandInServer.exe [port]   (default 8765)
Module Program
    Sub Main(ByVal args() As String)
        Dim port As Integer = 8765
        If args.Length > 0 Then port = Integer.Parse(args(0))
        Dim server As New SoapServer(port)
        server.Start()
        For Each service As SoapService In server.Services
            Console.WriteLine("http://127.0.0.1:" & port & service.Path)
        Next
        Console.Out.Flush()
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
