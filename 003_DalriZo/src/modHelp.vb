''' <summary>
''' HTML Help (hhctrl.ocx). Where HTML Help is missing (not Windows), the topic is opened from the
''' help stand-in shipped beside the program: the pages of "X.chm" sit in the folder "XHelp".
''' </summary>
Module modHelp

    Private Declare Function HtmlHelp Lib "hhctrl.ocx" Alias "HtmlHelpA" (ByVal hwndCaller As IntPtr, ByVal pszFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As IntPtr

    ''' <summary>
    ''' helpFile is "file.chm" or "file.chm::/topic.htm"; uCommand and dwData go to HtmlHelp as
    ''' given (0 shows the topic).
    ''' </summary>
    Public Function HTMLHelp_BaseCall(ByVal hwndCaller As IntPtr, ByVal helpFile As String, ByVal uCommand As Integer, ByVal dwData As Integer) As IntPtr
        Try
            Return HtmlHelp(hwndCaller, helpFile, uCommand, dwData)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            OpenDocument(HelpStandInPage(helpFile))
            Return IntPtr.Zero
        End Try
    End Function

    ''' <summary>
    ''' Opens a web page, mailto: link or document with the desktop's opener: the shell on Windows,
    ''' xdg-open elsewhere (Mono's shell execute does not reach it).
    ''' </summary>
    Public Sub OpenDocument(ByVal target As String)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Process.Start(target)
        Else
            Process.Start(New ProcessStartInfo("xdg-open", """" & target & """") With {.UseShellExecute = False})
        End If
    End Sub

    ''' <summary>
    ''' "C:\App\DalriZo.chm::/quickstart.htm" gives "C:/App/DalriZoHelp/quickstart.htm" (with this
    ''' system's separators); without a topic the folder's index.htm.
    ''' </summary>
    Friend Function HelpStandInPage(ByVal helpFile As String) As String
        Dim parts() As String = helpFile.Replace("\", IO.Path.DirectorySeparatorChar).Split(New String() {"::"}, StringSplitOptions.None)
        Dim topic As String = "index.htm"
        If parts.Length > 1 Then topic = parts(1).TrimStart("/"c)
        Dim folder As String = IO.Path.Combine(IO.Path.GetDirectoryName(parts(0)), IO.Path.GetFileNameWithoutExtension(parts(0)) & "Help")
        Return IO.Path.Combine(folder, topic)
    End Function
End Module
