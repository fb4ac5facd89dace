' Each test checks one rule the toolbar's jobs rest on, on a fresh Toolbar fixture: history
' casing, keys left to the host, text length, default language, a broken history file and GetSite.
Imports BandObjectLib

''' <summary>The rules and error paths the toolbar's jobs rest on.</summary>
Public Class ToolbarRuleTests

    <Fact>
    Public Sub History_EnterStoresLowerCaseOnce_ButtonStoresAsTyped()
        Using t As New Toolbar
            t.Open()
            ' Enter lowercases before storing, so "HELLO" is not added again after "hello"; the
            ' box keeps the first form typed, while the button stores "World" unchanged.
            t.Enter("Hello")
            t.Enter("HELLO")
            t.Bar.SearchComboBox.Text = "World"
            t.Bar.SearchButton.PerformClick()
            Assert.Equal({"hello", "World"}, t.History())
            Assert.Equal({"Hello", "World"}, t.Bar.SearchComboBox.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub Keys_TabPastTheLastControlAndOtherMessagesAreLeftToTheHost()
        Using t As New Toolbar
            Dim bar As SearchToolbar = t.Open()
            bar.SearchButton.Select()
            ' A result of 1 leaves the key to the host, both for Tab from the button, the band's
            ' last control, and for a key-up (&H101) message.
            Assert.Equal(1, bar.TranslateAcceleratorIO(New MSG With {.message = &H100, .wParam = Keys.Tab}))
            Assert.Equal(1, bar.TranslateAcceleratorIO(New MSG With {.message = &H101, .wParam = Keys.Tab}))
        End Using
    End Sub

    <Theory>
    <InlineData("ab中", 4)>
    <InlineData("a b", 4)>
    <InlineData("Z9", 2)>
    <InlineData("", 0)>
    Public Sub TextLength_CountsLettersAndDigitsOnceOthersTwice(ByVal text As String, ByVal length As Integer)
        ' Letters and digits count 1 and anything else 2: "ab中" is 1+1+2 = 4 and "a b" is 1+2+1 =
        ' 4.
        Assert.Equal(length, SearchToolbar.GetTextBoxLength(text))
    End Sub

    <Fact>
    Public Sub Language_ConfigWithoutEntry_AdsAskedInEnglish()
        Using t As New Toolbar("")
            t.StartAdServer()
            Dim bar As SearchToolbar = t.Open()
            Assert.True(Toolbar.WaitFor(Function() bar.AdLabel.Text <> ""))
            ' With a config but no language entry the band falls back to en-us.
            Assert.Equal("en-us", bar.mLan)
            Assert.Contains(bar.AdDetial.AdId, {101, 102})
        End Using
    End Sub

    <Fact>
    Public Sub History_UnreadableFile_BandStillOpensAndSearches()
        Using t As New Toolbar
            ' Open has not run yet, so the data folder must be made before writing the truncated
            ' XML.
            Directory.CreateDirectory(Path.GetDirectoryName(t.HistoryFile))
            File.WriteAllText(t.HistoryFile, "<history><item>")
            t.Open()
            Assert.Empty(t.Bar.SearchComboBox.Items)
            t.Enter("x")
            Assert.Equal("http://toolbar.example/searchAuto.aspx?q=x", t.Browser.LocationURL)
        End Using
    End Sub

    <Fact>
    Public Sub HelperObject_GetSiteHandsBackTheBrowser()
        Using t As New Toolbar
            t.Open()
            Dim site As Object = Nothing
            ' IUnknown: the stand-in's IWebBrowser2 has no IID under Mono.
            t.Bho.GetSite(New Guid("00000000-0000-0000-C000-000000000046"), site)
            Assert.Same(t.Browser, site)
        End Using
    End Sub
End Class
