' Starts the main window as the program does and checks the resulting state: data file, indexer, a
' 10-second update timer, seven menus and seven toolbar buttons, and that every grandchild of the
' search panel fits inside it.
Imports DalriZo

''' <summary>D0: the main window starts as DalriZo.exe starts it.</summary>
Public Class StartTests

    <Fact>
    Public Sub D0_MainWindowStartsWithDatabaseAndTimedIndexer()
        OnUI(Sub()
                 ' Taken before Prepare copies the template there.
                 Dim dataFile As String = Path.Combine(SearchDB.GetDBPath(), SearchDB.GetDBName())
                 TestDatabase.Prepare()
                 Using f As New MainForm
                     f.CheckDefaultDownloadTimer.Enabled = False
                     f.Show()
                     Dim until As Date = Now.AddSeconds(20)
                     ' Pumps messages for at most 20 seconds until the update timer is on.
                     While Not f.UpdateTimer.Enabled AndAlso Now < until
                         Application.DoEvents()
                     End While

                     Assert.True(f.UpdateTimer.Enabled)
                     Assert.Equal(10000, f.UpdateTimer.Interval)
                     Assert.NotNull(f.gIndexer)
                     Assert.NotNull(MainLib.gSearchDB)
                     Assert.True(File.Exists(dataFile))
                     Assert.Equal(DalriZo.My.Resources.DialogMessage.LB_Ready, f.StatusMsg.Text)
                     Assert.Equal(7, f.MenuStrip1.Items.Count)
                     Assert.Equal(7, f.tlbMain.Buttons.Count)
                     Dim panel As SearchPanel = f.Controls.Find("pnlSearch", True)(0).Controls(0)
                     For Each c As Control In panel.Controls.Cast(Of Control).SelectMany(Function(p) p.Controls.Cast(Of Control))
                         ' Each control's rectangle is mapped to the screen and back into the
                         ' panel's coordinates, where it must lie wholly within the client area.
                         Assert.True(panel.ClientRectangle.Contains(panel.RectangleToClient(c.RectangleToScreen(c.ClientRectangle))), c.Text & " lies outside the search panel")
                     Next
                     ' The timer is stopped and any guide dialogs disposed, so nothing outlives
                     ' the test on the shared UI thread.
                     f.UpdateTimer.Enabled = False
                     For Each guide As DlgGuidSetting In Application.OpenForms.OfType(Of DlgGuidSetting)().ToList()
                         guide.Dispose()
                     Next
                 End Using
             End Sub)
    End Sub

End Class
