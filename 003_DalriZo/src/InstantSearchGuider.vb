''' <summary>
''' The first-run guide shown inside DlgGuidSetting: a few pages on how DalriZo finds duplicates
''' from its index. Next turns the page and raises OnNext; Close raises OnClose.
''' </summary>
Public Class InstantSearchGuider
    Inherits System.Windows.Forms.UserControl

    Public Event OnNext(ByVal sender As Object, ByVal e As EventArgs)
    Public Event OnClose(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' The pages are shown in this order, and mPage is the index of the page currently shown.
    ''' </summary>
    Private ReadOnly mPages() As String = { _
        "Welcome to DalriZo." & vbCrLf & vbCrLf & "DalriZo indexes the files on your fixed drives in the background. The indexer starts a few seconds after DalriZo opens; its progress is shown at the right of the status bar.", _
        "Instant search" & vbCrLf & vbCrLf & "Once files are indexed, choose folders and file types in the search panel on the left and press Search. Duplicate files are shown in groups in the result panel.", _
        "Marks and actions" & vbCrLf & vbCrLf & "Use the Mark menu to mark the copies you do not need, then move, copy or replace them with links from the Action menu. Closing the window asks whether to quit DalriZo."}
    Private mPage As Integer
    Private WithEvents lblPage As New Label
    Private WithEvents btnNext As New Button
    Private WithEvents btnClose As New Button

    Public Sub New()
        Size = New Size(474, 422)
        Dock = DockStyle.Fill
        lblPage.SetBounds(24, 24, 420, 300)
        ' The anchors let the text grow with the host and keep both buttons in the bottom-right
        ' corner when it is resized.
        lblPage.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        btnNext.SetBounds(272, 360, 80, 26)
        btnNext.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnNext.Text = "&Next >"
        btnClose.SetBounds(364, 360, 80, 26)
        btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnClose.Text = "&Close"
        Controls.AddRange(New Control() {lblPage, btnNext, btnClose})
        ShowPage(0)
    End Sub

    Private Sub ShowPage(ByVal page As Integer)
        mPage = page
        lblPage.Text = mPages(page)
        ' With three pages, Next is enabled on pages 0 and 1 and disabled on page 2. This keeps
        ' mPage + 1 inside the array.
        btnNext.Enabled = page < mPages.Length - 1
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        ' The page is turned before OnNext is raised, so a handler already sees the new page.
        ShowPage(mPage + 1)
        RaiseEvent OnNext(Me, EventArgs.Empty)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        ' Closing only raises the event. Hiding or closing the host is left to whoever handles
        ' OnClose.
        RaiseEvent OnClose(Me, EventArgs.Empty)
    End Sub
End Class
