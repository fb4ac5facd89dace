Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Microsoft.Win32
Imports BandObjectLib
Imports ExampleHost

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the toolbar as the example host does (ToolbarBHO.SetSite with the host's browser) in a
''' throw-away data folder, HKLM store and ad server; HKCU's DalriZo key is saved and put back.
''' </summary>
Public Class Toolbar
    Implements IDisposable

    ' The code's own spelling: Mono caches a key per spelling, so another one would read stale values.
    Public Const DalriZoKey As String = "Software\\Reasonable DalriZo"
    Public ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), "tortalor-" & Guid.NewGuid().ToString("N"))
    Public Browser As HostBrowser
    Public Bho As IObjectWithSite
    Public Bar As SearchToolbar
    Private server As StandInServer.SoapServer
    Private ReadOnly savedFolder As Object
    Private ReadOnly savedCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture

    ''' <summary>language: Nothing leaves DalriZo uninstalled; "" installs it with no language entry.</summary>
    Public Sub New(Optional ByVal language As String = Nothing)
        Directory.CreateDirectory(Temp)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Temp)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "tortalor-registry"))
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(DalriZoKey)
        savedFolder = key.GetValue("InstallFolder")
        If language Is Nothing Then
            key.DeleteValue("InstallFolder", False)
        Else
            Dim entry As String = If(language = "", "", "<add key=""language"" value=""" & language & """ />")
            File.WriteAllText(Path.Combine(Temp, "DalriZo.exe.config"), "<configuration><appSettings>" & entry & "</appSettings></configuration>")
            key.SetValue("InstallFolder", Temp)
        End If
        key.Close()
    End Sub

    Public ReadOnly Property HistoryFile As String
        Get
            Return Path.Combine(Temp, "Reasonable Software House Ltd", "DalriZo 2011", "toolbarSearchHistory.xml")
        End Get
    End Property

    ''' <summary>Starts the ad service stand-in on a free 127.0.0.1 port and points the setting at it.</summary>
    Public Sub StartAdServer()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = New StandInServer.SoapServer(port)
        server.Start()
        Global.TortaLor.My.MySettings.Default("TortaLor_DalriZoAdServer_Service1") = "http://127.0.0.1:" & port & "/DalriZoAdServer/Service1.asmx"
    End Sub

    ''' <summary>What Internet Explorer does: the helper object gets the browser, the band opens.</summary>
    Public Function Open() As SearchToolbar
        Browser = New HostBrowser
        Bho = New ToolbarBHO
        Bho.SetSite(Browser)
        Browser.Window.Show()
        Bar = Browser.Window.Controls.OfType(Of SearchToolbar)().Single()
        Application.DoEvents()
        Return Bar
    End Function

    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(10)
        While Not condition() AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>Raises a control's event as a user's click or key would (OnClick, OnKeyDown...).</summary>
    Public Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    Public Sub Enter(ByVal text As String)
        Bar.SearchComboBox.Text = text
        Raise(Bar.SearchComboBox, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Public Function History() As String()
        Return Xml.Linq.XDocument.Load(HistoryFile).Root.Elements("item").Select(Function(i) i.Element("title").Value).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Browser IsNot Nothing Then Browser.Window.Dispose()
        If server IsNot Nothing Then server.Stop()
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(DalriZoKey)
        If savedFolder Is Nothing Then key.DeleteValue("InstallFolder", False) Else key.SetValue("InstallFolder", savedFolder)
        key.Close()
        Threading.Thread.CurrentThread.CurrentUICulture = savedCulture
        Try
            Directory.Delete(Temp, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
