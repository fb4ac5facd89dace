Imports System.ComponentModel

''' <summary>
''' The fields InitializeComponent fills that no other part declares, the constructor, and the start
''' of the program: the real search and indexer objects, the first-run guide, the tray start and the
''' session given on the command line.
''' </summary>
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents imlMain As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents HlpMain As System.Windows.Forms.HelpProvider
    Friend WithEvents MainStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dlgExport As System.Windows.Forms.SaveFileDialog

    Public Sub New()
        MyBase.New()
        ' The chosen language, as UpdateTimer_Tick sets it, before the texts are loaded.
        If My.Settings.Language <> "" Then System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(My.Settings.Language)
        InitializeComponent()
        ' Set before the window exists: changing ShowInTaskbar later makes the window again.
        For Each a As String In My.Application.CommandLineArgs
            If a.Trim.ToLower = "/startup" Then mStartHidden = True
        Next
        If mStartHidden Then
            Me.ShowInTaskbar = False
            Me.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Set when the program was started with /startup (from the Run key SetStartUp writes): the
    ''' window stays hidden and DalriZo waits in the tray.
    ''' </summary>
    Private mStartHidden As Boolean
    Private mLoaded As Boolean

    ''' <summary>
    ''' DalriZo.exe [session file | null] [/startup]: prepares the database from the template and
    ''' starts the splash work; the indexer follows 10 s after it (UpdateTimer).
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Mono raises Load again when ShowInTaskbar remakes the window (the tray's restore).
        If mLoaded Then Exit Sub
        mLoaded = True
        LoadLanguage()
        CheckDownloadStatus()
        If MainLib.gSearchDB Is Nothing Then MainLib.gSearchDB = New SearchDB(False)
        StatusMsg.Text = My.Resources.DialogMessage.LB_Ready
        BGWorkSplashScreen.RunWorkerAsync()
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If mStartHidden Then Me.Hide()
    End Sub

    ''' <summary>
    ''' The start-up work behind the splash: the indexer and its database connection, and the Run key
    ''' that starts DalriZo in the tray at logon.
    ''' </summary>
    Private Sub BGWorkSplashScreen_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BGWorkSplashScreen.DoWork
        gIndexer = New IndexerEngine
        SetStartUp()
    End Sub

    ''' <summary>
    ''' After the splash work: arms the indexer timer, loads the session given on the command line
    ''' (once the window has loaded) and shows the first-run guide once.
    ''' </summary>
    Private Sub BGWorkSplashScreen_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BGWorkSplashScreen.RunWorkerCompleted
        If e.Error IsNot Nothing Then ExpHelper.ErrorReport(e.Error, "Error starting DalriZo.")
        UpdateTimer.Enabled = True
        Dim args As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        If args.Count > 0 AndAlso args(0) <> "null" AndAlso args(0).Trim.ToLower <> "/startup" Then
            LoadSession(args(0), True)
        End If
        If Not My.Settings.HavePopoutGuid AndAlso Not mStartHidden Then
            Dim guide As New DlgGuidSetting
            guide.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Closing the window asks as Quit does; only a Yes ends the program.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        QuitToolStripMenuItem_Click(sender, e)
        e.Cancel = True
    End Sub

    Private Sub tlbMain_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles tlbMain.ButtonClick
        If e.Button Is TBtnDownload Then
            Dim dlg As New DlgAddDownloadUrl
            dlg.Show()
        ElseIf e.Button Is ToolBarButton2 Then
            DefinereportToolStripMenuItem_Click(sender, e)
        ElseIf e.Button Is TBtnMark Then
            SmartMarkerToolStripMenuItem_Click(sender, e)
        ElseIf e.Button Is TBtnSS Then
            SaveSpaceToolStripMenuItem_Click(sender, e)
        ElseIf e.Button Is TBtnExport Then
            ExportToolStripMenuItem_Click(sender, e)
        ElseIf e.Button Is TBtnVersion Then
            ToolStripStatusLabelVersion_Click(sender, e)
        End If
    End Sub

End Class
