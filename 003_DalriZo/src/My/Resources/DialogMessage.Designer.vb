Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class DialogMessage

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DalriZo.DialogMessage", GetType(DialogMessage).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cancel.
        '''</summary>
        Friend Shared ReadOnly Property BT_Cancel() As String
            Get
                Return ResourceManager.GetString("BT_Cancel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Close.
        '''</summary>
        Friend Shared ReadOnly Property BT_Close() As String
            Get
                Return ResourceManager.GetString("BT_Close", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Click Help for more information..
        '''</summary>
        Friend Shared ReadOnly Property Common_Help() As String
            Get
                Return ResourceManager.GetString("Common_Help", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Do you want to cancel the search?.
        '''</summary>
        Friend Shared ReadOnly Property DC_Cancel() As String
            Get
                Return ResourceManager.GetString("DC_Cancel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} connections per download.
        '''</summary>
        Friend Shared ReadOnly Property DL_NConnections() As String
            Get
                Return ResourceManager.GetString("DL_NConnections", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Save the download as.
        '''</summary>
        Friend Shared ReadOnly Property DL_SaveDialog() As String
            Get
                Return ResourceManager.GetString("DL_SaveDialog", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Unknown.
        '''</summary>
        Friend Shared ReadOnly Property DL_Unknown() As String
            Get
                Return ResourceManager.GetString("DL_Unknown", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Do you want to cancel the download?.
        '''</summary>
        Friend Shared ReadOnly Property DO_Cancle() As String
            Get
                Return ResourceManager.GetString("DO_Cancle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The free edition cannot mark all files except one in every group..
        '''</summary>
        Friend Shared ReadOnly Property FreeEd_Limit_SmartMarker() As String
            Get
                Return ResourceManager.GetString("FreeEd_Limit_SmartMarker", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Indexer: computing file hashes, {0} files ({1}%).
        '''</summary>
        Friend Shared ReadOnly Property LB_ComputeIndexerFilesHashes() As String
            Get
                Return ResourceManager.GetString("LB_ComputeIndexerFilesHashes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Indexer: reading file ids, {0} files ({1}%).
        '''</summary>
        Friend Shared ReadOnly Property LB_ComputeIndexerNTFSIndexes() As String
            Get
                Return ResourceManager.GetString("LB_ComputeIndexerNTFSIndexes", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Downloaded {0} in {1}.
        '''</summary>
        Friend Shared ReadOnly Property LB_Downloaded() As String
            Get
                Return ResourceManager.GetString("LB_Downloaded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Downloading.
        '''</summary>
        Friend Shared ReadOnly Property LB_Downloading() As String
            Get
                Return ResourceManager.GetString("LB_Downloading", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Looking for copies of this file on your disks....
        '''</summary>
        Friend Shared ReadOnly Property LB_FindDownloadDup() As String
            Get
                Return ResourceManager.GetString("LB_FindDownloadDup", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} duplicate files found in the index..
        '''</summary>
        Friend Shared ReadOnly Property LB_InstantResult() As String
            Get
                Return ResourceManager.GetString("LB_InstantResult", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ready.
        '''</summary>
        Friend Shared ReadOnly Property LB_Ready() As String
            Get
                Return ResourceManager.GetString("LB_Ready", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Indexer: scanning files....
        '''</summary>
        Friend Shared ReadOnly Property LB_ScanIndexerFiles() As String
            Get
                Return ResourceManager.GetString("LB_ScanIndexerFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Indexer: scanning folders....
        '''</summary>
        Friend Shared ReadOnly Property LB_ScanIndexerFolders() As String
            Get
                Return ResourceManager.GetString("LB_ScanIndexerFolders", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Speed: {0}.
        '''</summary>
        Friend Shared ReadOnly Property LB_Speed() As String
            Get
                Return ResourceManager.GetString("LB_Speed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Time left: {0} ({1} of {2}).
        '''</summary>
        Friend Shared ReadOnly Property LB_TimeLeft() As String
            Get
                Return ResourceManager.GetString("LB_TimeLeft", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Canceling....
        '''</summary>
        Friend Shared ReadOnly Property MF_Canceling() As String
            Get
                Return ResourceManager.GetString("MF_Canceling", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to This file cannot be downloaded..
        '''</summary>
        Friend Shared ReadOnly Property MF_CannotDownload() As String
            Get
                Return ResourceManager.GetString("MF_CannotDownload", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Done.
        '''</summary>
        Friend Shared ReadOnly Property MF_Done() As String
            Get
                Return ResourceManager.GetString("MF_Done", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to English.
        '''</summary>
        Friend Shared ReadOnly Property MF_Language() As String
            Get
                Return ResourceManager.GetString("MF_Language", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You are about to open {0} files. Do you want to continue?.
        '''</summary>
        Friend Shared ReadOnly Property MF_OpenManyFiles() As String
            Get
                Return ResourceManager.GetString("MF_OpenManyFiles", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Marking files, please wait....
        '''</summary>
        Friend Shared ReadOnly Property MF_WaitWhileMarking() As String
            Get
                Return ResourceManager.GetString("MF_WaitWhileMarking", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Do you want to exit DalriZo?.
        '''</summary>
        Friend Shared ReadOnly Property MM_ExitDalriZoTip() As String
            Get
                Return ResourceManager.GetString("MM_ExitDalriZoTip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DalriZo is still scanning your disks..
        '''</summary>
        Friend Shared ReadOnly Property MM_ScanningStillExit() As String
            Get
                Return ResourceManager.GetString("MM_ScanningStillExit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to All files.
        '''</summary>
        Friend Shared ReadOnly Property MS_AllFile() As String
            Get
                Return ResourceManager.GetString("MS_AllFile", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DalriZo is not the download manager of Internet Explorer. Do you want DalriZo to handle your downloads?.
        '''</summary>
        Friend Shared ReadOnly Property MS_CheckDefaultDownload() As String
            Get
                Return ResourceManager.GetString("MS_CheckDefaultDownload", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to file.
        '''</summary>
        Friend Shared ReadOnly Property MS_File() As String
            Get
                Return ResourceManager.GetString("MS_File", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to h.
        '''</summary>
        Friend Shared ReadOnly Property MS_Hour() As String
            Get
                Return ResourceManager.GetString("MS_Hour", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to min.
        '''</summary>
        Friend Shared ReadOnly Property MS_Minute() As String
            Get
                Return ResourceManager.GetString("MS_Minute", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Session saved..
        '''</summary>
        Friend Shared ReadOnly Property MS_Saved() As String
            Get
                Return ResourceManager.GetString("MS_Saved", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Saving session....
        '''</summary>
        Friend Shared ReadOnly Property MS_Saving() As String
            Get
                Return ResourceManager.GetString("MS_Saving", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to s.
        '''</summary>
        Friend Shared ReadOnly Property MS_Second() As String
            Get
                Return ResourceManager.GetString("MS_Second", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Download by DalriZo: Off.
        '''</summary>
        Friend Shared ReadOnly Property NF_DownloadOFF() As String
            Get
                Return ResourceManager.GetString("NF_DownloadOFF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Download by DalriZo: On.
        '''</summary>
        Friend Shared ReadOnly Property NF_DownloadON() As String
            Get
                Return ResourceManager.GetString("NF_DownloadON", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DalriZo Indexer: Off.
        '''</summary>
        Friend Shared ReadOnly Property NF_IndexerOFF() As String
            Get
                Return ResourceManager.GetString("NF_IndexerOFF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DalriZo Indexer: On.
        '''</summary>
        Friend Shared ReadOnly Property NF_IndexerON() As String
            Get
                Return ResourceManager.GetString("NF_IndexerON", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The indexer is stopped. Click to start it..
        '''</summary>
        Friend Shared ReadOnly Property NF_IndexerStatusOff() As String
            Get
                Return ResourceManager.GetString("NF_IndexerStatusOff", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The indexer is running. Click to pause it..
        '''</summary>
        Friend Shared ReadOnly Property NF_IndexerStatusOn() As String
            Get
                Return ResourceManager.GetString("NF_IndexerStatusOn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Do you want to pause the indexer?.
        '''</summary>
        Friend Shared ReadOnly Property NF_IndexerStatusPause() As String
            Get
                Return ResourceManager.GetString("NF_IndexerStatusPause", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DalriZo.
        '''</summary>
        Friend Shared ReadOnly Property NF_NotifyBalloonTipTitle() As String
            Get
                Return ResourceManager.GetString("NF_NotifyBalloonTipTitle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Network paths are not allowed.
        '''</summary>
        Friend Shared ReadOnly Property SP_NetworkPathNotAllowed() As String
            Get
                Return ResourceManager.GetString("SP_NetworkPathNotAllowed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Do you want to visit the order page?.
        '''</summary>
        Friend Shared ReadOnly Property SP_VisitOrderPage() As String
            Get
                Return ResourceManager.GetString("SP_VisitOrderPage", resourceCulture)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized string similar to Later.
        '''</summary>
        Friend Shared ReadOnly Property RG_Later() As String
            Get
                Return ResourceManager.GetString("RG_Later", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The registration code was not accepted. Check the name and the code and try again, or buy DalriZo on the order page..
        '''</summary>
        Friend Shared ReadOnly Property RG_Refused() As String
            Get
                Return ResourceManager.GetString("RG_Refused", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to You are using the free edition of DalriZo. Register it to use all its features..
        '''</summary>
        Friend Shared ReadOnly Property RG_Reminder() As String
            Get
                Return ResourceManager.GetString("RG_Reminder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} is already subscribed to the DalriZo newsletter..
        '''</summary>
        Friend Shared ReadOnly Property SB_AlreadySubscribed() As String
            Get
                Return ResourceManager.GetString("SB_AlreadySubscribed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to The subscription could not be sent: {0}.
        '''</summary>
        Friend Shared ReadOnly Property SB_Failed() As String
            Get
                Return ResourceManager.GetString("SB_Failed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Please enter a valid e-mail address..
        '''</summary>
        Friend Shared ReadOnly Property SB_InvalidEmail() As String
            Get
                Return ResourceManager.GetString("SB_InvalidEmail", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to {0} is subscribed to the DalriZo newsletter. Please confirm with the link in the e-mail we sent you..
        '''</summary>
        Friend Shared ReadOnly Property SB_Subscribed() As String
            Get
                Return ResourceManager.GetString("SB_Subscribed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Could not check for updates: {0}.
        '''</summary>
        Friend Shared ReadOnly Property UP_CheckFailed() As String
            Get
                Return ResourceManager.GetString("UP_CheckFailed", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DalriZo {0} is available (you have {1}). Do you want to open the download page?.
        '''</summary>
        Friend Shared ReadOnly Property UP_NewVersion() As String
            Get
                Return ResourceManager.GetString("UP_NewVersion", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Your DalriZo is up to date (version {0})..
        '''</summary>
        Friend Shared ReadOnly Property UP_UpToDate() As String
            Get
                Return ResourceManager.GetString("UP_UpToDate", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
