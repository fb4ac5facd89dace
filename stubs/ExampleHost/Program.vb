' Stand-in for Internet Explorer: loads the TortaLor helper object and gives it a browser.
' ExampleHost.exe            opens the browser window; the helper object shows the toolbar in it
' ExampleHost.exe /register  registers the helper object as regasm would (ComRegisterFunction)
' ExampleHost.exe /unregister
Module Program
    Sub Main(ByVal args() As String)
        ' IE keeps its per-user key on every machine; DalriZo writes its DownloadUI value there.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Internet Explorer").Close()
        Dim bhoType As Type = GetType(TortaLor.ToolbarBHO)
        If args.Length > 0 AndAlso args(0).ToLower = "/register" Then
            TortaLor.ToolbarBHO.RegisterBHO(bhoType)
            Console.WriteLine("Registered " & bhoType.GUID.ToString("B"))
            Return
        ElseIf args.Length > 0 AndAlso args(0).ToLower = "/unregister" Then
            TortaLor.ToolbarBHO.UnregisterBHO(bhoType)
            Console.WriteLine("Unregistered " & bhoType.GUID.ToString("B"))
            Return
        End If

        Application.EnableVisualStyles()
        Dim browser As New HostBrowser
        Dim bho As BandObjectLib.IObjectWithSite = New TortaLor.ToolbarBHO
        bho.SetSite(browser)
        Application.Run(browser.Window)
        bho.SetSite(Nothing)
    End Sub
End Module
