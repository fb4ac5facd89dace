Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

#Region " Windows-Formulardesigner-generierter Code "

	Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuReg As System.Windows.Forms.MenuItem
	Friend WithEvents SaveSearchDialog As System.Windows.Forms.SaveFileDialog
	Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
	Friend WithEvents BGWorkSplashScreen As System.ComponentModel.BackgroundWorker
	Friend WithEvents CMSResult As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents TSMIPreviewWhole As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents TBtnSearch As System.Windows.Forms.ToolBarButton
	Friend WithEvents UpdateTimer As System.Windows.Forms.Timer
	Friend WithEvents DalriZoNotifier As System.Windows.Forms.NotifyIcon
	Friend WithEvents NotifyContextMenuStrip As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents DownloadByDalriZoOnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents OpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents DalriZoIndexerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents NotifyTimer As System.Timers.Timer
	Friend WithEvents BgWorkerIndexer As System.ComponentModel.BackgroundWorker
	Friend WithEvents IndexerStatus2 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents IndexerStatus As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents BgInstantSearch As System.ComponentModel.BackgroundWorker
	Friend WithEvents pnlMain As System.Windows.Forms.Panel
	Friend WithEvents pnlResult As DalriZo.ResultPanel
	Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
	Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
	Private WithEvents pnlSearch As System.Windows.Forms.Panel
	Friend WithEvents TBbtSearch As System.Windows.Forms.ToolBarButton
	Friend WithEvents SearchSessionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents NewSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents LoadLastSessionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents LoadSearchSessionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SaveSearchSessionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SaveSearchSessionAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ClearHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents StatisticsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents OptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents QuitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ReviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#End Region

End Class
