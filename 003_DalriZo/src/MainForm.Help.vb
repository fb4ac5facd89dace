Imports Microsoft.Win32

' Main window: licence state at start, update check, newsletter offer and links.
Partial Public Class MainForm

    ''' <summary>
    ''' Shows the buy menu to an unregistered copy and the upgrade menu to a registered Home
    ''' edition, as the Register menu does after registering.
    ''' </summary>
    Public Sub InitReg()
        Dim registered As Boolean = RegCodeHelper.isRegistered()
        BuyNowToolStripMenuItem.Visible = Not registered
        UpgradeToolStripMenuItem.Visible = (registered And RegHelper.GetEdition = RegHelper.FinalEdition.Home)
    End Sub

    ''' <summary>
    ''' The result menu shows the stored preview-whole-group choice (a click flips both).
    ''' </summary>
    Private Sub CMSResult_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMSResult.Opening
        TSMIPreviewWhole.Checked = My.Settings.PreviewWholeGroup
    End Sub

    ''' <summary>
    ''' Help menu: Check for updates, telling the result either way.
    ''' </summary>
    Public Sub ChkUpdate()
        CheckUpdate(False)
    End Sub

    ''' <summary>
    ''' Asks the version service for the latest version in the background. A newer version is
    ''' always offered with its download page; a silent check says nothing else.
    ''' </summary>
    Public Sub CheckUpdate(ByVal silent As Boolean)
        Dim service As New DalriZoService.Service
        AddHandler service.GetVersionNumberCompleted, AddressOf OnVersionNumberCompleted
        service.GetVersionNumberAsync(silent)
    End Sub

    Private Sub OnVersionNumberCompleted(ByVal sender As Object, ByVal e As DalriZoService.GetVersionNumberCompletedEventArgs)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New DalriZoService.GetVersionNumberCompletedEventHandler(AddressOf OnVersionNumberCompleted), sender, e)
            Return
        End If
        Dim silent As Boolean = CBool(e.UserState)
        Try
            Dim latest As String = e.Result
            If IsNewerVersion(latest) Then
                If MsgBox(String.Format(My.Resources.DialogMessage.UP_NewVersion, latest, ProgramVersion), MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                    NavigateURL(My.Resources.Lnk_DalriZoVersion, Me.Handle.ToInt32)
                End If
            ElseIf Not silent Then
                MsgBox(String.Format(My.Resources.DialogMessage.UP_UpToDate, ProgramVersion), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            toolbarAppLogHelper.LogText(ex.ToString)
            If Not silent Then MsgBox(String.Format(My.Resources.DialogMessage.UP_CheckFailed, ex.Message), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' True when the version the service names is later than this program's version.
    ''' </summary>
    Friend Shared Function IsNewerVersion(ByVal latest As String) As Boolean
        Return New Version(latest.Trim) > ProgramVersion
    End Function

    ''' <summary>
    ''' The version of DalriZo itself (also when another program hosts this window).
    ''' </summary>
    Private Shared ReadOnly ProgramVersion As Version = GetType(MainForm).Assembly.GetName().Version

    ''' <summary>
    ''' Offers the newsletter once, at the first start that gets this far.
    ''' </summary>
    Public Sub TrySubcribe()
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(CRegCode.REG_KEY)
        Dim offered As Boolean = (CInt(key.GetValue("SubscriptionOffered", 0)) = 1)
        If Not offered Then key.SetValue("SubscriptionOffered", 1)
        key.Close()
        If Not offered Then
            Dim dlg As New SubscriptionForm
            dlg.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Opens url in the default browser (the desktop's opener).
    ''' </summary>
    Public Sub NavigateURL(ByVal url As String, ByVal hwnd As Integer)
        modHelp.OpenDocument(url)
    End Sub
End Class
