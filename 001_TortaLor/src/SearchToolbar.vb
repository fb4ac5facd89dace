' An Explorer band toolbar that sends typed words to a search page in the browser window, keeps a
' search history in an XML file under the user's application data folder, and shows an ad text
' fetched from a web service. The constructor first reads the UI language from a config file found
' through the registry, then builds the controls, makes sure the history file exists and fills the
' combo box from it. Searches start from the button, the Enter key or a list selection, and all of
' them go through SearchByGoogle. New words are added both to the combo items and to the XML file.
' When the combo box loses focus, a timer starts whose handler fetches and shows the ad; regaining
' focus stops it, and TranslateAcceleratorIO routes keyboard messages to the controls.
Imports BandObjectLib
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Web
Imports System.Xml
Imports Microsoft.Win32
Imports System.Security

<BandObjectAttribute("TortaLor", BandObjectStyle.Horizontal Or BandObjectStyle.ExplorerToolbar, HelpText:="Version 1.0.0")> _
<GuidAttribute("C9A6357B-25CC-4bcf-96C1-78736985D413")> _
Partial Public Class SearchToolbar
    Inherits BandObjectLib.BandObject

    Public Declare Function SendMessage Lib "user32.dll" _
       (ByVal hWnd As IntPtr, _
        ByVal Msg As UInt32, _
        ByVal wParam As UInt32, _
        ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' TranslateMessage and DispatchMessage are used by TranslateAcceleratorIO to turn a key-down
    ''' into character messages and deliver them to the focused control inside the band.
    ''' </summary>
    Public Declare Function TranslateMessage Lib "user32.dll" _
       (ByRef lpMsg As MSG) As Integer

    Private Declare Function DispatchMessage Lib "user32" _
    (ByRef msg As MSG) As Boolean


#Region "SearchToolbar code"

    ''' <summary>
    ''' SelectedIndexChanged compares the combo text against this word and skips the search when
    ''' they match; it starts empty.
    ''' </summary>
    Dim suggestWord As String = ""
    Public Const COMBOBOXMINWITH As Integer = 300
    Public Const COMBOBOXMAXWITH As Integer = 500
    Dim historyReflash As Boolean = True
    ''' <summary>
    ''' Per-user path of the history file; CreateHistoryXml creates any missing folders on this path
    ''' before the first save.
    ''' </summary>
    Public historyXmlPath As String = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "Reasonable Software House Ltd", "DalriZo 2011", "toolbarSearchHistory.xml")
    Public splitLocation As Point

    ''' <summary>
    ''' Mirrors the four fields that SugestTimer_Elapsed copies from the web service's ad result.
    ''' </summary>
    Public Structure StructAd
        Dim AdId As Integer
        Dim AdText As String
        Dim AdImageUrl As String
        Dim AdLink As String
    End Structure

    ''' <summary>
    ''' Filled by the timer handler; AdLabel_Click reads AdId from it, which stays 0 until an ad has
    ''' been fetched.
    ''' </summary>
    Public AdDetial As New StructAd

    ''' <summary>
    ''' Set by LoadLanguage; if that fails it stays Nothing and the timer handler falls back to
    ''' "en-us".
    ''' </summary>
    Public mLan As String

    ''' <summary>
    ''' LoadLanguage runs before InitializeComponent, so the thread's UI culture is already set when
    ''' the designer code builds the controls.
    ''' </summary>
    Sub New()
        LoadLanguage()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SearchComboBox.Width = SplitContainer1.Panel1.Width() - 20
        ' A missing file is created with an empty history root, so the following load in
        ' AddHistoryToComboBox finds a valid document.
        If File.Exists(historyXmlPath) = False Then
            CreateHistoryXml()
        End If
        AddHistoryToComboBox()
    End Sub

    ''' <summary>
    ''' 加载语言设置，从配置文件中读语言设置，然后设置
    ''' </summary>
    Public Function LoadLanguage()
        Try
            Dim regKey As RegistryKey
            Dim installFolder As String
            Dim language As String
            Dim configFileAddress As String

            ' If the key or its InstallFolder value is absent, the Trim call on Nothing throws;
            ' the Catch logs it and leaves mLan and the culture unchanged.
            regKey = Registry.CurrentUser.OpenSubKey("Software\\Reasonable DalriZo", True)
            installFolder = regKey.GetValue("InstallFolder").trim
            configFileAddress = installFolder & "\DalriZo.exe.config"

            ' The resolver is cleared so the reader fetches no external DTDs or entities.
            Dim xr As New XmlTextReader(configFileAddress)
            xr.XmlResolver = Nothing
            ' At the first start element the whole document is loaded from the reader. If the
            ' appSettings entry with key language is missing, xn is Nothing and the exception is
            ' logged.
            While (xr.Read())
                If xr.IsStartElement Then
                    Dim xd As New XmlDocument()
                    xd.Load(xr)
                    Dim xn As XmlNode = xd.SelectSingleNode("configuration/appSettings/add[@key='language']")
                    language = xn.Attributes.ItemOf("value").Value
                    ' An unknown culture name makes the CultureInfo constructor throw, and the
                    ' Catch then logs it before mLan is set.
                    System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(language.Trim)
                    mLan = language
                End If
            End While
            xr.Close()
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try

    End Function

    Private Sub OpenWebPage(ByVal uri As String)
        Dim proc As New Process
        proc.StartInfo.FileName = uri
        proc.Start()
    End Sub

    ''' <summary>
    ''' Empty or blank text opens the home page. Otherwise the search runs first, so the page opens
    ''' even if the history update below fails and is only logged.
    ''' </summary>
    Private Sub SearchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        If SearchComboBox.Text.Trim().ToLower <> "" Then
            SearchByGoogle(SearchComboBox.Text.Trim)
            Try
                If IsKeyWordInHistory(SearchComboBox.Text.Trim) = False Then
                    SearchComboBox.Items.Add(SearchComboBox.Text.Trim)
                    AddKeyWordToHistory(SearchComboBox.Text.Trim)
                End If
            Catch ex As Exception
                toolbarAppLogHelper.LogText(ex.ToString)
            End Try

        Else
            GoHomeWebsite()
        End If

    End Sub

    ''' <summary>
    ''' This pairs with LostFocus, which restarts the timer, so the ad fetch runs only after the box
    ''' has lost focus.
    ''' </summary>
    Public Sub SearchComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchComboBox.GotFocus
        SugestTimer.Enabled = False
        OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' Only Enter is handled. The history entry is stored lower-cased here, and any exception is
    ''' logged before the home page is opened.
    ''' </summary>
    Private Sub SearchComboBox_keyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SearchComboBox.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If SearchComboBox.Text.Trim() <> "" Then
                    SearchByGoogle(SearchComboBox.Text.Trim)
                    If Me.IsKeyWordInHistory(SearchComboBox.Text.Trim.ToLower) = False Then
                        SearchComboBox.Items.Add(SearchComboBox.Text.Trim)
                        Me.AddKeyWordToHistory(SearchComboBox.Text.Trim.ToLower)
                    End If
                Else
                    Me.GoHomeWebsite()
                End If
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            GoHomeWebsite()
        End Try
    End Sub

    ''' <summary>
    ''' Navigates the Explorer instance exposed by the base band class, passing Nothing for every
    ''' optional argument.
    ''' </summary>
    Public Sub GoHomeWebsite()
        Try
            Dim weburi As String = "http://toolbar.example/search.aspx"
            Dim none As Object = Nothing
            Explorer.Navigate(weburi, none, none, none, none)
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The trimmed word is URL-encoded before it is appended to the query, so for example "a b"
    ''' becomes "a+b". If encoding yields an empty string, or anything fails, the home page opens
    ''' instead.
    ''' </summary>
    Public Sub SearchByGoogle(ByVal keyWord As String)
        Try
            Dim url As String = System.Web.HttpUtility.UrlEncode(keyWord)
            If url.Length > 0 Then
                Dim weburi As String = "http://toolbar.example/searchAuto.aspx?q=" & url
                Dim none As Object = Nothing
                Explorer.Navigate(weburi, none, none, none, none)
            Else
                GoHomeWebsite()
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            GoHomeWebsite()
        End Try
    End Sub

    ''' <summary>
    ''' A return of 0 tells the host that the key was handled, and 1 that it was not. Tab or F6 with
    ''' Shift moves focus backward, and without Shift forward. Because wrapping is off,
    ''' SelectNextControl fails past the last control, so 1 is returned and the host can move focus
    ''' out of the band. Messages other than WM_KEYDOWN also return 1.
    ''' </summary>
    Public Overrides Function TranslateAcceleratorIO(ByRef msg As BandObjectLib.MSG) As Integer
        Dim retVal As Integer

        Try
            If msg.message = &H100 Then 'WM_KEYDOWN
                If msg.wParam = Keys.Tab Or msg.wParam = Keys.F6 Then
                    ' Check whether tab has been successfully processed.
                    If Me.SelectNextControl(Me.SplitContainer1.ActiveControl, _
                        IIf(Control.ModifierKeys = Keys.Shift, False, True), _
                        True, True, False) Then
                        Return 0
                    End If
                Else 'Not a Tab or F6, so translate and dispatch the message.
                    TranslateMessage(msg)
                    DispatchMessage(msg)
                    Return 0
                End If
            End If
            retVal = 1
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Each key press calls OnGotFocus again with the key event arguments.
    ''' </summary>
    Private Sub SearchComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SearchComboBox.KeyPress
        OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' Counts ASCII letters and digits as 1 and every other character, including spaces, as 2. For
    ''' example, "ab 12" gives 1+1+2+1+1 = 6. A Nothing argument throws; the exception is logged and
    ''' the function returns Integer's default of 0.
    ''' </summary>
    Public Shared Function GetTextBoxLength(ByVal textboxTextStr As String) As Integer
        Try
            Dim totalLength As Integer

            totalLength = 0
            For i As Integer = 0 To textboxTextStr.Length - 1
                If (textboxTextStr.Chars(i) >= "a"c And textboxTextStr.Chars(i) <= "z"c) Then
                    totalLength += 1
                ElseIf textboxTextStr.Chars(i) >= "A"c And textboxTextStr.Chars(i) <= "Z"c Then
                    totalLength += 1
                ElseIf textboxTextStr.Chars(i) >= "0"c And textboxTextStr.Chars(i) <= "9"c Then
                    totalLength += 1
                Else
                    totalLength += 2
                End If
            Next
            Return totalLength
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' word must be string not word;save to xml Files
    ''' </summary>
    ''' <param name="keyWord"></param>
    ''' <returns>bool value</returns>
    Private Function AddKeyWordToHistory(ByVal keyWord As String) As Boolean
        ' Appends an item element holding a title element with the word under the history root,
        ' then saves the whole file. It does not check for duplicates, so callers check
        ' IsKeyWordInHistory first. On failure it logs and returns the default False.
        Try
            Dim historyDoc As New XmlDocument
            historyDoc.XmlResolver = Nothing
            historyDoc.Load(historyXmlPath)

            'get history
            Dim historyNode As XmlNode = historyDoc.SelectSingleNode("history")
            'add item
            Dim newItem As XmlElement = historyDoc.CreateElement("item")
            'add title
            Dim newTitle As XmlElement = historyDoc.CreateElement("title")
            newTitle.InnerText = keyWord
            newItem.AppendChild(newTitle)
            'add item
            historyNode.AppendChild(newItem)
            historyDoc.Save(historyXmlPath)
            Return True
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' create XmlDocument
    ''' </summary>
    Private Sub CreateHistoryXml()
        ' Builds a document with a UTF-8 declaration and an empty history root. It has no Catch,
        ' so a failure to create the folder or save propagates to the constructor.
        Dim historyDoc As New XmlDocument

        'create xml declaration
        Dim xmlDeclaration As XmlNode = historyDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
        historyDoc.AppendChild(xmlDeclaration)

        Dim rootNode As XmlElement = historyDoc.CreateElement("", "history", "")
        Dim valueText As XmlText = historyDoc.CreateTextNode("")
        rootNode.AppendChild(valueText)
        historyDoc.AppendChild(rootNode)

        Directory.CreateDirectory(Path.GetDirectoryName(historyXmlPath))
        historyDoc.Save(historyXmlPath)
    End Sub

    ''' <summary>
    ''' search word in history
    ''' </summary>
    ''' <param name="keyWord"></param>
    Private Function IsKeyWordInHistory(ByVal keyWord As String) As Boolean
        ' A linear scan over every item child of the root. The document is saved back unchanged
        ' before either return. If loading fails, False is returned, so the callers go on to add
        ' the word.
        Try
            Dim historyDoc As New XmlDocument
            historyDoc.XmlResolver = Nothing
            historyDoc.Load(historyXmlPath)
            For Each nodeItem As XmlNode In historyDoc.SelectSingleNode("history")
                Dim nodeTitle As XmlNode = nodeItem.LastChild
                ' The match ignores case, so the lower-case entry of an Enter search is found for the
                ' button's text as typed. It uses the last child of each item, its title element.
                If nodeTitle.InnerText.Equals(keyWord, StringComparison.OrdinalIgnoreCase) Then
                    historyDoc.Save(historyXmlPath)
                    Return True
                End If
            Next
            historyDoc.Save(historyXmlPath)
            Return False
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A selection starts a search without touching the history; empty text and text equal to
    ''' suggestWord are skipped.
    ''' </summary>
    Private Sub SearchComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchComboBox.SelectedIndexChanged
        If SearchComboBox.Text <> "" AndAlso SearchComboBox.Text.Trim <> suggestWord Then
            SearchByGoogle(SearchComboBox.Text.Trim)
        End If
    End Sub

    ''' <summary>
    ''' get all words from xml and add to combobox in popup
    ''' </summary>
    Private Function AddHistoryToComboBox() As Boolean
        ' Adds each item's non-empty title to the combo list in file order. Entries that differ
        ' only in case, from the button and Enter paths, can both appear.
        Try
            Dim historyDoc As New XmlDocument
            historyDoc.XmlResolver = Nothing
            historyDoc.Load(historyXmlPath)
            For Each nodeItem As XmlNode In historyDoc.SelectSingleNode("history")
                Dim nodeTitle As XmlNode = nodeItem.LastChild
                If nodeTitle.InnerText <> "" Then
                    SearchComboBox.Items.Add(nodeTitle.InnerText)
                End If
            Next
            historyDoc.Save(historyXmlPath)
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            Return False
        End Try

    End Function

#Region "suggest info"
    ''' <summary>
    ''' The timer disables itself first, so each focus loss leads to at most one fetch. The fetched
    ''' ad fields are copied into AdDetial, and the label text is refreshed.
    ''' </summary>
    Private Sub SugestTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles SugestTimer.Elapsed
        Try
            SugestTimer.Enabled = False

            If mLan Is Nothing Then
                mLan = "en-us"
            End If

            Dim ws As New DalriZoAdServer.Service1
            Dim adSer As DalriZoAdServer.StructAd = ws.GetDalrizoAdDetial(mLan, "Toolbar", "T", 1)
            AdDetial.AdId = adSer.AdId
            AdDetial.AdImageUrl = adSer.AdImageUrl
            AdDetial.AdLink = adSer.AdLink
            AdDetial.AdText = adSer.AdText
            AdLabel.Text = AdDetial.AdText
            Me.Refresh()
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the countdown to the ad fetch; SearchComboBox_GotFocus stops it again.
    ''' </summary>
    Private Sub SearchComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchComboBox.LostFocus
        SugestTimer.Enabled = True
    End Sub
#End Region

#End Region

#Region "Search box flat "

    ''' <summary>
    ''' search box width will sync the with of search toolbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' The combo box keeps a 130-pixel margin inside the left panel, so a 430-pixel panel gives
        ' a 300-pixel box. The constructor instead uses a 20-pixel margin.
        Try
            SearchComboBox.Width = SplitContainer1.Panel1.Width() - 130
            SearchComboBox.FlatStyle = FlatStyle.Popup
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try

    End Sub

#End Region

#Region "loge event"

    Private Sub PictureBox2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    ''' <summary>
    ''' The hand cursor on hover is reset to the default by the MouseLeave handler below.
    ''' </summary>
    Private Sub LogoButton_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogoButton.MouseHover
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub LogoButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogoButton.MouseLeave
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Navigates the current browser window to a fixed site, logging any failure.
    ''' </summary>
    Private Sub LogoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogoButton.Click
        Try
            Dim weburi As String = "http://www.example/"
            Dim none As Object = Nothing
            Explorer.Navigate(weburi, none, none, none, none)
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
        End Try
    End Sub

#End Region

#Region "show ad"
    ''' <summary>
    ''' The redirect link carries the ad id, which is 0 if no ad was fetched yet, and the operating
    ''' system's installed UI culture name rather than mLan. On Windows NT the link is
    ''' shell-executed; on other platforms it is passed to xdg-open.
    ''' </summary>
    Private Sub AdLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdLabel.Click
        'Load add detial
        Dim version As String = "Toolbar"
        Dim language As String = System.Globalization.CultureInfo.InstalledUICulture.Name
        Dim adlink As String = "http://adservice.example/RedirectToAd.aspx?id=" + Me.AdDetial.AdId.ToString + "&ver=" + version + "&lan=" + language
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Process.Start(adlink)
        Else
            ' Mono's shell execute does not reach the desktop opener (xdg-open).
            Process.Start("xdg-open", adlink)
        End If

    End Sub

    ''' <summary>
    ''' Hand cursor while over the ad label, reset to the default by the MouseLeave handler below.
    ''' </summary>
    Private Sub AdLabel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdLabel.MouseHover
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub AdLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdLabel.MouseLeave
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

End Class
