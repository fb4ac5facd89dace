Imports System.Globalization

''' <summary>
''' Options: shows the index figures it is given and edits the language (English or any language
''' whose resources ship beside the program; used from the next start) and the connections per
''' download.
''' </summary>
Public Class DlgOption

    Public Sub New(ByVal indexedFiles As Long, ByVal indexerCompleted As Boolean)
        InitializeComponent()
        lblIndexedFiles.Text = String.Format("Indexed files: {0:N0}", indexedFiles)
        lblIndexer.Text = "Indexer: " & IIf(indexerCompleted, "finished", "still indexing")

        cboLanguage.DisplayMember = "NativeName"
        cboLanguage.Items.Add(New CultureInfo("en-US"))
        For Each folder As String In IO.Directory.GetDirectories(Application.StartupPath)
            If IO.File.Exists(IO.Path.Combine(folder, "DalriZo.resources.dll")) Then
                Try
                    cboLanguage.Items.Add(New CultureInfo(IO.Path.GetFileName(folder)))
                Catch ex As ArgumentException
                End Try
            End If
        Next
        For Each c As CultureInfo In cboLanguage.Items
            If String.Equals(c.Name, My.Settings.Language, StringComparison.OrdinalIgnoreCase) Then cboLanguage.SelectedItem = c
        Next
        If cboLanguage.SelectedIndex < 0 Then cboLanguage.SelectedIndex = 0
        nudConnections.Value = Math.Max(nudConnections.Minimum, Math.Min(nudConnections.Maximum, My.Settings.MaxConPerFile))
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        My.Settings.Language = CType(cboLanguage.SelectedItem, CultureInfo).Name
        My.Settings.MaxConPerFile = CInt(nudConnections.Value)
        My.Settings.Save()
        Me.DialogResult = DialogResult.OK
    End Sub
End Class

''' <summary>
''' The options dialog under its other name, opened without figures: it reads them from the
''' current search database.
''' </summary>
Public Class DlgDalriZoOption
    Inherits DlgOption

    Public Sub New()
        MyBase.New(IIf(MainLib.gSearchDB Is Nothing, 0, MainLib.gSearchDB.GetTotalNumFromIndexerfiles()), _
                   MainLib.gSearchDB IsNot Nothing AndAlso MainLib.gSearchDB.indexerCompeleted)
    End Sub
End Class
