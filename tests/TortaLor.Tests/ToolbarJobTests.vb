' Each test drives one toolbar job through a fresh Toolbar fixture. Open hands the helper object a
' host browser, then the test works the band's controls and reads back the browser's LocationURL,
' the history file or the ad label. Using makes Dispose close the window, stop any ad server,
' restore InstallFolder and the UI culture, and remove the temp folder.
Imports System.Xml
Imports BandObjectLib

''' <summary>One test per job of the toolbar (T1-T8), each through the host's way in.</summary>
Public Class ToolbarJobTests

    <Fact>
    Public Sub T1_BandOpensWithResourcesAndHistory()
        Using t As New Toolbar
            Dim bar As SearchToolbar = t.Open()
            Assert.Equal("Search", bar.SearchButton.Text)
            ' History() loads the file, so an empty result means Open already wrote an empty
            ' history file.
            Assert.Empty(t.History())
            ' Open builds a new host window each time and Dispose closes only the last one, so the
            ' first is closed here.
            t.Browser.Window.Dispose()

            ' This write relies on the folder the first Open created; the empty-title item is
            ' expected to be dropped, leaving alpha then beta in file order.
            File.WriteAllText(t.HistoryFile, "<history><item><title>alpha</title></item><item><title></title></item><item><title>beta</title></item></history>")
            Assert.Equal({"alpha", "beta"}, t.Open().SearchComboBox.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub T2_SearchNavigatesAndKeepsTheKeyword()
        Using t As New Toolbar
            t.Open()
            ' The text is trimmed: the query becomes a+b%26c (space to +, & to %26) and history
            ' keeps "a b&c" without the outer spaces.
            t.Enter(" a b&c ")
            Assert.Equal("http://toolbar.example/searchAuto.aspx?q=a+b%26c", t.Browser.LocationURL)
            Assert.Equal({"a b&c"}, t.History())
            Assert.Equal({"a b&c"}, t.Bar.SearchComboBox.Items.Cast(Of String)())

            ' A blank box sent by the button goes to search.aspx with no query, unlike Enter's
            ' searchAuto.aspx.
            t.Bar.SearchComboBox.Text = "  "
            t.Bar.SearchButton.PerformClick()
            Assert.Equal("http://toolbar.example/search.aspx", t.Browser.LocationURL)
        End Using
    End Sub

    <Fact>
    Public Sub T3_ChoosingAHistoryEntrySearchesForIt()
        Using t As New Toolbar
            t.Open()
            t.Enter("first")
            t.Enter("second")
            ' Entries stay in the order entered, so index 0 is "first"; setting SelectedIndex
            ' alone is expected to navigate.
            t.Bar.SearchComboBox.SelectedIndex = 0
            Assert.Equal("http://toolbar.example/searchAuto.aspx?q=first", t.Browser.LocationURL)
        End Using
    End Sub

    <Fact>
    Public Sub T4_LogoOpensTheHomeSite()
        Using t As New Toolbar
            t.Open()
            Toolbar.Raise(t.Bar.LogoButton, "OnClick", EventArgs.Empty)
            Assert.Equal("http://www.example/", t.Browser.LocationURL)
        End Using
    End Sub

    <Fact>
    Public Sub T5_AdIsShownAndFetchedAgainWhenTheSearchBoxLosesFocus()
        Using t As New Toolbar
            t.StartAdServer()
            Dim bar As SearchToolbar = t.Open()
            Assert.True(Toolbar.WaitFor(Function() bar.AdLabel.Text <> ""))
            Dim english As New Dictionary(Of Integer, String) From {{101, "Find duplicate files fast with DalriZo"}, {102, "Free up disk space: try DalriZo 2011"}}
            Assert.Equal(english(bar.AdDetial.AdId), bar.AdLabel.Text)

            Toolbar.Raise(bar.SearchComboBox, "OnGotFocus", EventArgs.Empty)
            ' Clearing the label makes the next wait pass only once the lost-focus fetch has
            ' filled it again.
            bar.AdLabel.Text = ""
            Toolbar.Raise(bar.SearchComboBox, "OnLostFocus", EventArgs.Empty)
            Assert.True(Toolbar.WaitFor(Function() bar.AdLabel.Text <> ""))
            Assert.Equal(english(bar.AdDetial.AdId), bar.AdLabel.Text)

            ' Clicking the ad hands its redirect link to the desktop opener (a recording xdg-open here).
            Dim opened As String = Path.Combine(t.Temp, "opened.txt")
            File.WriteAllText(Path.Combine(t.Temp, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
            Process.Start("chmod", "+x """ & Path.Combine(t.Temp, "xdg-open") & """").WaitForExit()
            Dim savedPath As String = Environment.GetEnvironmentVariable("PATH")
            ' With the temp folder first on PATH the band's opener runs the recording script;
            ' Finally puts PATH back for later tests.
            Environment.SetEnvironmentVariable("PATH", t.Temp & ":" & savedPath)
            Try
                Toolbar.Raise(bar.AdLabel, "OnClick", EventArgs.Empty)
                Assert.True(Toolbar.WaitFor(Function() File.Exists(opened)))
                Assert.StartsWith("http://adservice.example/RedirectToAd.aspx?id=" & bar.AdDetial.AdId & "&ver=Toolbar", File.ReadAllText(opened))
            Finally
                Environment.SetEnvironmentVariable("PATH", savedPath)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub T6_LanguageFromDalriZoConfigReachesBandAndAdRequest()
        Using t As New Toolbar("de-DE")
            t.StartAdServer()
            Dim bar As SearchToolbar = t.Open()
            ' The config's language ends up both in mLan and as the thread's UI culture, which the
            ' fixture's Dispose resets.
            Assert.Equal("de-DE", bar.mLan)
            Assert.Equal("de-DE", Threading.Thread.CurrentThread.CurrentUICulture.Name)
            Assert.True(Toolbar.WaitFor(Function() bar.AdLabel.Text <> ""))
            Assert.Equal("Doppelte Dateien finden mit DalriZo", bar.AdLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub T7_TabAndF6MoveFocusInsideTheBand()
        Using t As New Toolbar
            Dim bar As SearchToolbar = t.Open()
            bar.SearchComboBox.Select()
            ' &H100 is a key-down message; 0 means the band kept the key and moved focus from the
            ' box to the button.
            Assert.Equal(0, bar.TranslateAcceleratorIO(New MSG With {.message = &H100, .wParam = Keys.Tab}))
            Assert.Same(bar.SearchButton, bar.SplitContainer1.ActiveControl)
            bar.SearchComboBox.Select()
            Assert.Equal(0, bar.TranslateAcceleratorIO(New MSG With {.message = &H100, .wParam = Keys.F6}))
            Assert.Same(bar.SearchButton, bar.SplitContainer1.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub T8_RegistrationWritesAndRemovesTheHelperObjectKey()
        Using t As New Toolbar
            Dim type As Type = GetType(ToolbarBHO)
            Dim name As String = "Software\\Microsoft\\Windows\\CurrentVersion\\Explorer\\Browser Helper Objects\" & type.GUID.ToString("B")
            ToolbarBHO.RegisterBHO(type)
            Assert.Equal(1, Microsoft.Win32.Registry.LocalMachine.OpenSubKey(name).GetValue("NoExplorer"))
            ToolbarBHO.UnregisterBHO(type)
            Assert.Null(Microsoft.Win32.Registry.LocalMachine.OpenSubKey(name))
            ' HKLM here is the fixture's throw-away store; this second call checks that removing
            ' an already missing key does not throw.
            ToolbarBHO.UnregisterBHO(type)
        End Using
    End Sub
End Class
