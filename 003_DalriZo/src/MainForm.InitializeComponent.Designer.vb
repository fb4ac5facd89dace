Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MnuRegister = New System.Windows.Forms.MenuItem
        Me.imlMain = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.HlpMain = New System.Windows.Forms.HelpProvider
        Me.MainStatus = New System.Windows.Forms.StatusStrip
        Me.StatusProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.StatusMsg = New System.Windows.Forms.ToolStripStatusLabel
        Me.IndexerStatus2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.IndexerStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.InstantSearchCancelButton = New System.Windows.Forms.ToolStripStatusLabel
        Me.CMSResult = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMIPreviewWhole = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.NotifyContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DownloadByDalriZoOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DalriZoIndexerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Splitter5 = New System.Windows.Forms.Splitter
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlResult = New DalriZo.ResultPanel
        Me.Button1 = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.SearchSessionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.NewSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadLastSessionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadSearchSessionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveSearchSessionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveSearchSessionAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ClearHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatisticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.QuitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenWithdefaultEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FilePropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DefinereportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MarkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SmartMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllExceptOneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnmarkedGroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InvertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ActionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveSpaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentAndIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.OnlineSupportForumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DalriZoWebSiteHttpDalriZonetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EmailDalriZocsCyriliocomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TipsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SubcribeDalriZoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpgradeToEnterpriseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutDalriZoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BuyNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BuyNowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GetDalriZoHomeFreeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpgradeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpgradeToEnterpriseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tlbMain = New System.Windows.Forms.ToolBar
        Me.TBtnDownload = New System.Windows.Forms.ToolBarButton
        Me.Separator = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.TBtnMark = New System.Windows.Forms.ToolBarButton
        Me.TBtnSS = New System.Windows.Forms.ToolBarButton
        Me.TBtnExport = New System.Windows.Forms.ToolBarButton
        Me.TBtnVersion = New System.Windows.Forms.ToolBarButton
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.TabControlMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.MainBgWork = New System.ComponentModel.BackgroundWorker
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgExport = New System.Windows.Forms.SaveFileDialog
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuReg = New System.Windows.Forms.MenuItem
        Me.SaveSearchDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.BGWorkSplashScreen = New System.ComponentModel.BackgroundWorker
        Me.UpdateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DalriZoNotifier = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyTimer = New System.Timers.Timer
        Me.BgWorkerIndexer = New System.ComponentModel.BackgroundWorker
        Me.BgInstantSearch = New System.ComponentModel.BackgroundWorker
        Me.CheckDefaultDownloadTimer = New System.Timers.Timer
        Me.MainStatus.SuspendLayout()
        Me.CMSResult.SuspendLayout()
        Me.NotifyContextMenuStrip.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.TabControlMain.SuspendLayout()
        CType(Me.NotifyTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckDefaultDownloadTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MnuRegister
        '
        Me.MnuRegister.Index = 0
        Me.MnuRegister.Text = My.Resources.DialogMessage.NF_DownloadON
        '
        'imlMain
        '
        Me.imlMain.ImageStream = CType(resources.GetObject("imlMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imlMain.Images.SetKeyName(0, "wi0009-48.gif")
        Me.imlMain.Images.SetKeyName(1, "wi0062-48.gif")
        Me.imlMain.Images.SetKeyName(2, "delete_16x.ico")
        Me.imlMain.Images.SetKeyName(3, "wi0054-48.gif")
        Me.imlMain.Images.Add(My.Resources.Resources.downloadOn)
        Me.imlMain.Images.SetKeyName(4, "Download.ico")
        '
        'ToolBarButton1
        '
        resources.ApplyResources(Me.ToolBarButton1, "ToolBarButton1")
        Me.ToolBarButton1.Name = "ToolBarButton1"
        '
        'MainStatus
        '
        Me.MainStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusProgress, Me.StatusMsg, Me.IndexerStatus2, Me.IndexerStatus, Me.InstantSearchCancelButton})
        Me.MainStatus.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.MainStatus, "MainStatus")
        Me.MainStatus.Name = "MainStatus"
        Me.HlpMain.SetShowHelp(Me.MainStatus, CType(resources.GetObject("MainStatus.ShowHelp"), Boolean))
        Me.MainStatus.ShowItemToolTips = True
        '
        'StatusProgress
        '
        Me.StatusProgress.Name = "StatusProgress"
        resources.ApplyResources(Me.StatusProgress, "StatusProgress")
        '
        'StatusMsg
        '
        Me.StatusMsg.Name = "StatusMsg"
        resources.ApplyResources(Me.StatusMsg, "StatusMsg")
        '
        'IndexerStatus2
        '
        Me.IndexerStatus2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.IndexerStatus2.Image = My.Resources.Resources.search4doc
        Me.IndexerStatus2.Name = "IndexerStatus2"
        resources.ApplyResources(Me.IndexerStatus2, "IndexerStatus2")
        '
        'IndexerStatus
        '
        Me.IndexerStatus.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.IndexerStatus.Name = "IndexerStatus"
        resources.ApplyResources(Me.IndexerStatus, "IndexerStatus")
        '
        'InstantSearchCancelButton
        '
        resources.ApplyResources(Me.InstantSearchCancelButton, "InstantSearchCancelButton")
        Me.InstantSearchCancelButton.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.InstantSearchCancelButton.Name = "InstantSearchCancelButton"
        '
        'CMSResult
        '
        Me.CMSResult.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMIPreviewWhole, Me.ToolStripSeparator1})
        Me.CMSResult.Name = "CMSResult"
        Me.HlpMain.SetShowHelp(Me.CMSResult, CType(resources.GetObject("CMSResult.ShowHelp"), Boolean))
        resources.ApplyResources(Me.CMSResult, "CMSResult")
        '
        'TSMIPreviewWhole
        '
        Me.TSMIPreviewWhole.Checked = True
        Me.TSMIPreviewWhole.CheckOnClick = True
        Me.TSMIPreviewWhole.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSMIPreviewWhole.Name = "TSMIPreviewWhole"
        resources.ApplyResources(Me.TSMIPreviewWhole, "TSMIPreviewWhole")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'NotifyContextMenuStrip
        '
        Me.NotifyContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadByDalriZoOnToolStripMenuItem, Me.DalriZoIndexerToolStripMenuItem, Me.OpToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.NotifyContextMenuStrip.Name = "NotifyContextMenuStrip"
        Me.HlpMain.SetShowHelp(Me.NotifyContextMenuStrip, CType(resources.GetObject("NotifyContextMenuStrip.ShowHelp"), Boolean))
        resources.ApplyResources(Me.NotifyContextMenuStrip, "NotifyContextMenuStrip")
        '
        'DownloadByDalriZoOnToolStripMenuItem
        '
        Me.DownloadByDalriZoOnToolStripMenuItem.Name = "DownloadByDalriZoOnToolStripMenuItem"
        resources.ApplyResources(Me.DownloadByDalriZoOnToolStripMenuItem, "DownloadByDalriZoOnToolStripMenuItem")
        '
        'DalriZoIndexerToolStripMenuItem
        '
        Me.DalriZoIndexerToolStripMenuItem.Name = "DalriZoIndexerToolStripMenuItem"
        resources.ApplyResources(Me.DalriZoIndexerToolStripMenuItem, "DalriZoIndexerToolStripMenuItem")
        '
        'OpToolStripMenuItem
        '
        Me.OpToolStripMenuItem.Name = "OpToolStripMenuItem"
        resources.ApplyResources(Me.OpToolStripMenuItem, "OpToolStripMenuItem")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'pnlSearch
        '
        resources.ApplyResources(Me.pnlSearch, "pnlSearch")
        Me.pnlSearch.MaximumSize = New System.Drawing.Size(500, 1000)
        Me.pnlSearch.Name = "pnlSearch"
        Me.HlpMain.SetShowHelp(Me.pnlSearch, CType(resources.GetObject("pnlSearch.ShowHelp"), Boolean))
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.Splitter5)
        Me.Panel2.Controls.Add(Me.Splitter2)
        Me.Panel2.Name = "Panel2"
        Me.HlpMain.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        '
        'Splitter5
        '
        resources.ApplyResources(Me.Splitter5, "Splitter5")
        Me.Splitter5.Name = "Splitter5"
        Me.HlpMain.SetShowHelp(Me.Splitter5, CType(resources.GetObject("Splitter5.ShowHelp"), Boolean))
        Me.Splitter5.TabStop = False
        '
        'Splitter2
        '
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.HlpMain.SetShowHelp(Me.Splitter2, CType(resources.GetObject("Splitter2.ShowHelp"), Boolean))
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.HlpMain.SetShowHelp(Me.Splitter1, CType(resources.GetObject("Splitter1.ShowHelp"), Boolean))
        Me.Splitter1.TabStop = False
        '
        'Splitter4
        '
        Me.Splitter4.Cursor = System.Windows.Forms.Cursors.HSplit
        resources.ApplyResources(Me.Splitter4, "Splitter4")
        Me.Splitter4.Name = "Splitter4"
        Me.HlpMain.SetShowHelp(Me.Splitter4, CType(resources.GetObject("Splitter4.ShowHelp"), Boolean))
        Me.Splitter4.TabStop = False
        '
        'pnlMain
        '
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Controls.Add(Me.pnlResult)
        Me.pnlMain.Controls.Add(Me.Splitter4)
        Me.pnlMain.Controls.Add(Me.Splitter1)
        Me.pnlMain.Controls.Add(Me.Panel2)
        Me.pnlMain.Controls.Add(Me.pnlSearch)
        Me.pnlMain.Name = "pnlMain"
        Me.HlpMain.SetShowHelp(Me.pnlMain, CType(resources.GetObject("pnlMain.ShowHelp"), Boolean))
        '
        'pnlResult
        '
        resources.ApplyResources(Me.pnlResult, "pnlResult")
        Me.pnlResult.CaptionText = "Main Panel"
        Me.pnlResult.Name = "pnlResult"
        Me.HlpMain.SetShowHelp(Me.pnlResult, CType(resources.GetObject("pnlResult.ShowHelp"), Boolean))
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.HlpMain.SetShowHelp(Me.Button1, CType(resources.GetObject("Button1.ShowHelp"), Boolean))
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.UseWaitCursor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchSessionToolStripMenuItem, Me.ReviewToolStripMenuItem, Me.MarkToolStripMenuItem, Me.ActionToolStripMenuItem, Me.HelpToolStripMenuItem, Me.BuyNowToolStripMenuItem, Me.UpgradeToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.HlpMain.SetShowHelp(Me.MenuStrip1, CType(resources.GetObject("MenuStrip1.ShowHelp"), Boolean))
        '
        'SearchSessionToolStripMenuItem
        '
        Me.SearchSessionToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SearchSessionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchToolStripMenuItem, Me.ToolStripSeparator3, Me.NewSearchToolStripMenuItem, Me.LoadLastSessionToolStripMenuItem, Me.LoadSearchSessionToolStripMenuItem, Me.SaveSearchSessionToolStripMenuItem, Me.SaveSearchSessionAsToolStripMenuItem, Me.ToolStripSeparator4, Me.ExportToolStripMenuItem, Me.ToolStripSeparator5, Me.ClearHistoryToolStripMenuItem, Me.StatisticsToolStripMenuItem, Me.OptionToolStripMenuItem, Me.ToolStripSeparator2, Me.QuitToolStripMenuItem})
        Me.SearchSessionToolStripMenuItem.Name = "SearchSessionToolStripMenuItem"
        resources.ApplyResources(Me.SearchSessionToolStripMenuItem, "SearchSessionToolStripMenuItem")
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        resources.ApplyResources(Me.SearchToolStripMenuItem, "SearchToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'NewSearchToolStripMenuItem
        '
        Me.NewSearchToolStripMenuItem.Name = "NewSearchToolStripMenuItem"
        resources.ApplyResources(Me.NewSearchToolStripMenuItem, "NewSearchToolStripMenuItem")
        '
        'LoadLastSessionToolStripMenuItem
        '
        Me.LoadLastSessionToolStripMenuItem.Name = "LoadLastSessionToolStripMenuItem"
        resources.ApplyResources(Me.LoadLastSessionToolStripMenuItem, "LoadLastSessionToolStripMenuItem")
        '
        'LoadSearchSessionToolStripMenuItem
        '
        Me.LoadSearchSessionToolStripMenuItem.Name = "LoadSearchSessionToolStripMenuItem"
        resources.ApplyResources(Me.LoadSearchSessionToolStripMenuItem, "LoadSearchSessionToolStripMenuItem")
        '
        'SaveSearchSessionToolStripMenuItem
        '
        Me.SaveSearchSessionToolStripMenuItem.Name = "SaveSearchSessionToolStripMenuItem"
        resources.ApplyResources(Me.SaveSearchSessionToolStripMenuItem, "SaveSearchSessionToolStripMenuItem")
        '
        'SaveSearchSessionAsToolStripMenuItem
        '
        Me.SaveSearchSessionAsToolStripMenuItem.Name = "SaveSearchSessionAsToolStripMenuItem"
        resources.ApplyResources(Me.SaveSearchSessionAsToolStripMenuItem, "SaveSearchSessionAsToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        resources.ApplyResources(Me.ExportToolStripMenuItem, "ExportToolStripMenuItem")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ClearHistoryToolStripMenuItem
        '
        Me.ClearHistoryToolStripMenuItem.Name = "ClearHistoryToolStripMenuItem"
        resources.ApplyResources(Me.ClearHistoryToolStripMenuItem, "ClearHistoryToolStripMenuItem")
        '
        'StatisticsToolStripMenuItem
        '
        Me.StatisticsToolStripMenuItem.Name = "StatisticsToolStripMenuItem"
        resources.ApplyResources(Me.StatisticsToolStripMenuItem, "StatisticsToolStripMenuItem")
        '
        'OptionToolStripMenuItem
        '
        Me.OptionToolStripMenuItem.Name = "OptionToolStripMenuItem"
        resources.ApplyResources(Me.OptionToolStripMenuItem, "OptionToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'QuitToolStripMenuItem
        '
        Me.QuitToolStripMenuItem.Name = "QuitToolStripMenuItem"
        resources.ApplyResources(Me.QuitToolStripMenuItem, "QuitToolStripMenuItem")
        '
        'ReviewToolStripMenuItem
        '
        Me.ReviewToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ReviewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.OpenWithdefaultEditorToolStripMenuItem, Me.OpenFolderToolStripMenuItem, Me.FilePropertiesToolStripMenuItem, Me.DefinereportToolStripMenuItem})
        Me.ReviewToolStripMenuItem.Name = "ReviewToolStripMenuItem"
        resources.ApplyResources(Me.ReviewToolStripMenuItem, "ReviewToolStripMenuItem")
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        resources.ApplyResources(Me.OpenToolStripMenuItem, "OpenToolStripMenuItem")
        '
        'OpenWithdefaultEditorToolStripMenuItem
        '
        Me.OpenWithdefaultEditorToolStripMenuItem.Name = "OpenWithdefaultEditorToolStripMenuItem"
        resources.ApplyResources(Me.OpenWithdefaultEditorToolStripMenuItem, "OpenWithdefaultEditorToolStripMenuItem")
        '
        'OpenFolderToolStripMenuItem
        '
        Me.OpenFolderToolStripMenuItem.Name = "OpenFolderToolStripMenuItem"
        resources.ApplyResources(Me.OpenFolderToolStripMenuItem, "OpenFolderToolStripMenuItem")
        '
        'FilePropertiesToolStripMenuItem
        '
        Me.FilePropertiesToolStripMenuItem.Name = "FilePropertiesToolStripMenuItem"
        resources.ApplyResources(Me.FilePropertiesToolStripMenuItem, "FilePropertiesToolStripMenuItem")
        '
        'DefinereportToolStripMenuItem
        '
        Me.DefinereportToolStripMenuItem.Name = "DefinereportToolStripMenuItem"
        resources.ApplyResources(Me.DefinereportToolStripMenuItem, "DefinereportToolStripMenuItem")
        '
        'MarkToolStripMenuItem
        '
        Me.MarkToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MarkToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SmartMarkerToolStripMenuItem, Me.AllExceptOneToolStripMenuItem, Me.UnmarkedGroupsToolStripMenuItem, Me.ToolStripSeparator6, Me.SelectedToolStripMenuItem, Me.InvertToolStripMenuItem, Me.ClearToolStripMenuItem})
        Me.MarkToolStripMenuItem.Name = "MarkToolStripMenuItem"
        resources.ApplyResources(Me.MarkToolStripMenuItem, "MarkToolStripMenuItem")
        '
        'SmartMarkerToolStripMenuItem
        '
        Me.SmartMarkerToolStripMenuItem.Name = "SmartMarkerToolStripMenuItem"
        resources.ApplyResources(Me.SmartMarkerToolStripMenuItem, "SmartMarkerToolStripMenuItem")
        '
        'AllExceptOneToolStripMenuItem
        '
        Me.AllExceptOneToolStripMenuItem.Name = "AllExceptOneToolStripMenuItem"
        resources.ApplyResources(Me.AllExceptOneToolStripMenuItem, "AllExceptOneToolStripMenuItem")
        '
        'UnmarkedGroupsToolStripMenuItem
        '
        Me.UnmarkedGroupsToolStripMenuItem.Name = "UnmarkedGroupsToolStripMenuItem"
        resources.ApplyResources(Me.UnmarkedGroupsToolStripMenuItem, "UnmarkedGroupsToolStripMenuItem")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'SelectedToolStripMenuItem
        '
        Me.SelectedToolStripMenuItem.Name = "SelectedToolStripMenuItem"
        resources.ApplyResources(Me.SelectedToolStripMenuItem, "SelectedToolStripMenuItem")
        '
        'InvertToolStripMenuItem
        '
        Me.InvertToolStripMenuItem.Name = "InvertToolStripMenuItem"
        resources.ApplyResources(Me.InvertToolStripMenuItem, "InvertToolStripMenuItem")
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        resources.ApplyResources(Me.ClearToolStripMenuItem, "ClearToolStripMenuItem")
        '
        'ActionToolStripMenuItem
        '
        Me.ActionToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ActionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveSpaceToolStripMenuItem, Me.MoveToolStripMenuItem, Me.CopyToolStripMenuItem})
        Me.ActionToolStripMenuItem.Name = "ActionToolStripMenuItem"
        resources.ApplyResources(Me.ActionToolStripMenuItem, "ActionToolStripMenuItem")
        '
        'SaveSpaceToolStripMenuItem
        '
        Me.SaveSpaceToolStripMenuItem.Name = "SaveSpaceToolStripMenuItem"
        resources.ApplyResources(Me.SaveSpaceToolStripMenuItem, "SaveSpaceToolStripMenuItem")
        '
        'MoveToolStripMenuItem
        '
        Me.MoveToolStripMenuItem.Name = "MoveToolStripMenuItem"
        resources.ApplyResources(Me.MoveToolStripMenuItem, "MoveToolStripMenuItem")
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        resources.ApplyResources(Me.CopyToolStripMenuItem, "CopyToolStripMenuItem")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentAndIndexToolStripMenuItem, Me.ToolStripSeparator7, Me.OnlineSupportForumToolStripMenuItem, Me.DalriZoWebSiteHttpDalriZonetToolStripMenuItem, Me.EmailDalriZocsCyriliocomToolStripMenuItem, Me.TipsToolStripMenuItem, Me.CheckUpdatesToolStripMenuItem, Me.SubcribeDalriZoToolStripMenuItem, Me.UpgradeToEnterpriseToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutDalriZoToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'ContentAndIndexToolStripMenuItem
        '
        Me.ContentAndIndexToolStripMenuItem.Name = "ContentAndIndexToolStripMenuItem"
        resources.ApplyResources(Me.ContentAndIndexToolStripMenuItem, "ContentAndIndexToolStripMenuItem")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'OnlineSupportForumToolStripMenuItem
        '
        Me.OnlineSupportForumToolStripMenuItem.Name = "OnlineSupportForumToolStripMenuItem"
        resources.ApplyResources(Me.OnlineSupportForumToolStripMenuItem, "OnlineSupportForumToolStripMenuItem")
        '
        'DalriZoWebSiteHttpDalriZonetToolStripMenuItem
        '
        Me.DalriZoWebSiteHttpDalriZonetToolStripMenuItem.Name = "DalriZoWebSiteHttpDalriZonetToolStripMenuItem"
        resources.ApplyResources(Me.DalriZoWebSiteHttpDalriZonetToolStripMenuItem, "DalriZoWebSiteHttpDalriZonetToolStripMenuItem")
        '
        'EmailDalriZocsCyriliocomToolStripMenuItem
        '
        Me.EmailDalriZocsCyriliocomToolStripMenuItem.Name = "EmailDalriZocsCyriliocomToolStripMenuItem"
        resources.ApplyResources(Me.EmailDalriZocsCyriliocomToolStripMenuItem, "EmailDalriZocsCyriliocomToolStripMenuItem")
        '
        'TipsToolStripMenuItem
        '
        Me.TipsToolStripMenuItem.Name = "TipsToolStripMenuItem"
        resources.ApplyResources(Me.TipsToolStripMenuItem, "TipsToolStripMenuItem")
        '
        'CheckUpdatesToolStripMenuItem
        '
        Me.CheckUpdatesToolStripMenuItem.Name = "CheckUpdatesToolStripMenuItem"
        resources.ApplyResources(Me.CheckUpdatesToolStripMenuItem, "CheckUpdatesToolStripMenuItem")
        '
        'SubcribeDalriZoToolStripMenuItem
        '
        Me.SubcribeDalriZoToolStripMenuItem.Name = "SubcribeDalriZoToolStripMenuItem"
        resources.ApplyResources(Me.SubcribeDalriZoToolStripMenuItem, "SubcribeDalriZoToolStripMenuItem")
        '
        'UpgradeToEnterpriseToolStripMenuItem
        '
        Me.UpgradeToEnterpriseToolStripMenuItem.Name = "UpgradeToEnterpriseToolStripMenuItem"
        resources.ApplyResources(Me.UpgradeToEnterpriseToolStripMenuItem, "UpgradeToEnterpriseToolStripMenuItem")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'AboutDalriZoToolStripMenuItem
        '
        Me.AboutDalriZoToolStripMenuItem.Name = "AboutDalriZoToolStripMenuItem"
        resources.ApplyResources(Me.AboutDalriZoToolStripMenuItem, "AboutDalriZoToolStripMenuItem")
        '
        'BuyNowToolStripMenuItem
        '
        Me.BuyNowToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BuyNowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RegisterToolStripMenuItem, Me.BuyNowToolStripMenuItem1, Me.GetDalriZoHomeFreeToolStripMenuItem})
        Me.BuyNowToolStripMenuItem.Name = "BuyNowToolStripMenuItem"
        resources.ApplyResources(Me.BuyNowToolStripMenuItem, "BuyNowToolStripMenuItem")
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        resources.ApplyResources(Me.RegisterToolStripMenuItem, "RegisterToolStripMenuItem")
        '
        'BuyNowToolStripMenuItem1
        '
        Me.BuyNowToolStripMenuItem1.Name = "BuyNowToolStripMenuItem1"
        resources.ApplyResources(Me.BuyNowToolStripMenuItem1, "BuyNowToolStripMenuItem1")
        '
        'GetDalriZoHomeFreeToolStripMenuItem
        '
        Me.GetDalriZoHomeFreeToolStripMenuItem.Name = "GetDalriZoHomeFreeToolStripMenuItem"
        resources.ApplyResources(Me.GetDalriZoHomeFreeToolStripMenuItem, "GetDalriZoHomeFreeToolStripMenuItem")
        '
        'UpgradeToolStripMenuItem
        '
        Me.UpgradeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpgradeToEnterpriseToolStripMenuItem1})
        Me.UpgradeToolStripMenuItem.Name = "UpgradeToolStripMenuItem"
        resources.ApplyResources(Me.UpgradeToolStripMenuItem, "UpgradeToolStripMenuItem")
        '
        'UpgradeToEnterpriseToolStripMenuItem1
        '
        Me.UpgradeToEnterpriseToolStripMenuItem1.Name = "UpgradeToEnterpriseToolStripMenuItem1"
        resources.ApplyResources(Me.UpgradeToEnterpriseToolStripMenuItem1, "UpgradeToEnterpriseToolStripMenuItem1")
        '
        'tlbMain
        '
        resources.ApplyResources(Me.tlbMain, "tlbMain")
        Me.tlbMain.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TBtnDownload, Me.Separator, Me.ToolBarButton2, Me.TBtnMark, Me.TBtnSS, Me.TBtnExport, Me.TBtnVersion})
        Me.tlbMain.ImageList = Me.imlMain
        Me.tlbMain.Name = "tlbMain"
        Me.HlpMain.SetShowHelp(Me.tlbMain, CType(resources.GetObject("tlbMain.ShowHelp"), Boolean))
        '
        'TBtnDownload
        '
        resources.ApplyResources(Me.TBtnDownload, "TBtnDownload")
        Me.TBtnDownload.Name = "TBtnDownload"
        '
        'Separator
        '
        Me.Separator.Name = "Separator"
        Me.Separator.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton2
        '
        resources.ApplyResources(Me.ToolBarButton2, "ToolBarButton2")
        Me.ToolBarButton2.Name = "ToolBarButton2"
        '
        'TBtnMark
        '
        resources.ApplyResources(Me.TBtnMark, "TBtnMark")
        Me.TBtnMark.Name = "TBtnMark"
        '
        'TBtnSS
        '
        resources.ApplyResources(Me.TBtnSS, "TBtnSS")
        Me.TBtnSS.Name = "TBtnSS"
        '
        'TBtnExport
        '
        resources.ApplyResources(Me.TBtnExport, "TBtnExport")
        Me.TBtnExport.Name = "TBtnExport"
        '
        'TBtnVersion
        '
        Me.TBtnVersion.Name = "TBtnVersion"
        resources.ApplyResources(Me.TBtnVersion, "TBtnVersion")
        '
        'Splitter3
        '
        resources.ApplyResources(Me.Splitter3, "Splitter3")
        Me.Splitter3.Name = "Splitter3"
        Me.HlpMain.SetShowHelp(Me.Splitter3, CType(resources.GetObject("Splitter3.ShowHelp"), Boolean))
        Me.Splitter3.TabStop = False
        '
        'TabControlMain
        '
        Me.TabControlMain.Controls.Add(Me.TabPage1)
        Me.TabControlMain.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.TabControlMain, "TabControlMain")
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.HlpMain.SetShowHelp(Me.TabControlMain, CType(resources.GetObject("TabControlMain.ShowHelp"), Boolean))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.HlpMain.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.HlpMain.SetShowHelp(Me.TabPage2, CType(resources.GetObject("TabPage2.ShowHelp"), Boolean))
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'MainBgWork
        '
        Me.MainBgWork.WorkerReportsProgress = True
        Me.MainBgWork.WorkerSupportsCancellation = True
        '
        'dlgExport
        '
        resources.ApplyResources(Me.dlgExport, "dlgExport")
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = -1
        resources.ApplyResources(Me.MenuItem21, "MenuItem21")
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = -1
        resources.ApplyResources(Me.MenuItem22, "MenuItem22")
        '
        'MenuReg
        '
        Me.MenuReg.Index = -1
        Me.MenuReg.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuRegister})
        resources.ApplyResources(Me.MenuReg, "MenuReg")
        '
        'SaveSearchDialog
        '
        resources.ApplyResources(Me.SaveSearchDialog, "SaveSearchDialog")
        '
        'OpenFileDialog
        '
        resources.ApplyResources(Me.OpenFileDialog, "OpenFileDialog")
        '
        'UpdateTimer
        '
        Me.UpdateTimer.Interval = 10000
        '
        'DalriZoNotifier
        '
        resources.ApplyResources(Me.DalriZoNotifier, "DalriZoNotifier")
        Me.DalriZoNotifier.ContextMenuStrip = Me.NotifyContextMenuStrip
        '
        'NotifyTimer
        '
        Me.NotifyTimer.Enabled = True
        Me.NotifyTimer.Interval = 5000
        Me.NotifyTimer.SynchronizingObject = Me
        '
        'BgWorkerIndexer
        '
        Me.BgWorkerIndexer.WorkerReportsProgress = True
        Me.BgWorkerIndexer.WorkerSupportsCancellation = True
        '
        'BgInstantSearch
        '
        Me.BgInstantSearch.WorkerReportsProgress = True
        Me.BgInstantSearch.WorkerSupportsCancellation = True
        '
        'CheckDefaultDownloadTimer
        '
        Me.CheckDefaultDownloadTimer.Enabled = True
        Me.CheckDefaultDownloadTimer.Interval = 5000
        Me.CheckDefaultDownloadTimer.SynchronizingObject = Me
        '
        'MainForm
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.tlbMain)
        Me.Controls.Add(Me.MainStatus)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.Button1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.HlpMain.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.MainStatus.ResumeLayout(False)
        Me.MainStatus.PerformLayout()
        Me.CMSResult.ResumeLayout(False)
        Me.NotifyContextMenuStrip.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TabControlMain.ResumeLayout(False)
        CType(Me.NotifyTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckDefaultDownloadTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
