' Checks the program's indexer by running it as a separate process through run.sh, with a small
' test folder as its only fixed drive, then reading back the database it writes. IndexerRun builds
' that folder, starts the process with its config and state folders redirected, waits for its
' database to appear and opens it; as a class fixture of IndexerTests, one run serves both of
' those tests. SaveSpaceTests starts its own run of the test driver, and IndexerPauseTests uses
' IndexerDB, MainForm and NTFSFileHelper directly in this process.
Imports System.Data
Imports System.Diagnostics
Imports System.Security.Cryptography
Imports DalriZo

''' <summary>
''' DalriZo.exe as a user starts it, on a machine whose only fixed drive is a small folder: started
''' through stubs/FixedDrive/run.sh (root needed). Its data folder is on /dev/shm (a tmpfs, so no
''' fixed drive), which the namespace shares; the rest it writes stays in the run's state folder.
''' </summary>
Public Class IndexerRun
    Implements IDisposable

    ''' <summary>
    ''' The drive and the program's state folder both live under this base, which Dispose deletes.
    ''' </summary>
    Public ReadOnly Base As String = "/tmp/dindex-" & Guid.NewGuid.ToString("N")
    Public ReadOnly Drive As String = Base & "/drive"
    ''' <summary>
    ''' Under /dev/shm, a tmpfs, so the program's data folder is not on a fixed drive.
    ''' </summary>
    Private ReadOnly Config As String = "/dev/shm/dindex-" & Guid.NewGuid.ToString("N")
    Public ReadOnly Program As Process
    Private ReadOnly mDB As IndexerDB

    Public Sub New()
        Me.New("DalriZo.exe", "")
    End Sub

    ''' <summary>Runs this program of the test folder (DalriZo.exe or the test driver) with these arguments.</summary>
    Friend Sub New(ByVal exe As String, ByVal args As String)
        Directory.CreateDirectory(Drive & "/Docs/Sub")
        ' A VB upper bound of 4999 gives 5000 random bytes.
        Dim data(4999) As Byte
        Call New Random().NextBytes(data)
        ' The same bytes under two names that differ in case and folder; D1 expects one hash for
        ' both.
        File.WriteAllBytes(Drive & "/Docs/Photo.JPG", data)
        File.WriteAllBytes(Drive & "/Docs/Sub/photo-copy.jpg", data)
        File.WriteAllText(Drive & "/Report.doc", "report")
        ' A link back to a parent folder, which the scan does not follow.
        Process.Start("ln", "-s """ & Drive & "/Docs"" """ & Drive & "/Docs/Sub/up""").WaitForExit()
        ' run.sh gets the drive path, then the extra arguments unquoted, so several can be passed.
        Dim psi As New ProcessStartInfo("sh", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "run.sh") & """ """ & Drive & """ " & args) With {.UseShellExecute = False}
        psi.EnvironmentVariables("DALRIZO_EXE") = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe)
        psi.EnvironmentVariables("DALRIZO_STATE") = Base & "/state"
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = Config
        ' MONO_IOMAP=all makes Mono map paths without regard to case or backslashes.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        ' A user who answered the newsletter offer at an earlier start (its dialog holds the indexer).
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(CRegCode.REG_KEY)
            ' Written before the process starts, so it finds the flag and shows no newsletter
            ' offer.
            key.SetValue("SubscriptionOffered", 1)
        End Using
        Program = Process.Start(psi)
        ' The program creates its data folder under XDG_CONFIG_HOME; the appearance of its
        ' database file is taken as the sign that it has started.
        Dim dataFolder As String = Config & "/Reasonable Software House Ltd/DalriZo 2011"
        Assert.True(WaitFor(Function() File.Exists(dataFolder & "/DalriZo.sdf"), 30), "DalriZo did not start in its namespace")
        ' Every Scalar and Row query of this run goes through this one connection to the program's
        ' database.
        mDB = New IndexerDB(dataFolder)
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Return mDB.ExecuteScalar(sql)
    End Function

    ''' <summary>The IndexerFiles row of a file of the drive as "size|hash", or Nothing.</summary>
    Public Function Row(ByVal relPath As String) As String
        Dim full As String = Drive & "/" & relPath
        ' Rows are matched by folder path and file name, passed as parameters; the result is
        ' Nothing when no row matches, which lets D2 test that a file is gone.
        Return Query(mDB, "select f.FileSize || '|' || f.Hash from IndexerFiles f join IndexerFolders fo on f.FolderID=fo.FolderID where fo.FolderPath=@p0 and f.FileName=@p1", Path.GetDirectoryName(full), Path.GetFileName(full))
    End Function

    ''' <summary>
    ''' Polls every 100 ms without pumping messages and returns the final result rather than
    ''' asserting, so each caller picks its own failure message.
    ''' </summary>
    Public Shared Function WaitFor(ByVal cond As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not cond() AndAlso Now < until
            Threading.Thread.Sleep(100)
        End While
        Return cond()
    End Function

    Public Shared Function MD5Of(ByVal file As String) As String
        Using md5 As MD5 = MD5.Create()
            ' Lowercase hex without dashes, the format compared with the index's Hash column.
            Return BitConverter.ToString(md5.ComputeHash(IO.File.ReadAllBytes(file))).Replace("-", "").ToLower
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The process is killed if still running and given up to 10 s to exit before its folders
        ' are deleted.
        If Not Program.HasExited Then Program.Kill()
        Program.WaitForExit(10000)
        Directory.Delete(Base, True)
        Directory.Delete(Config, True)
    End Sub
End Class

Public Class IndexerTests
    Implements IClassFixture(Of IndexerRun)

    Private ReadOnly run As IndexerRun

    Public Sub New(ByVal run As IndexerRun)
        Me.run = run
    End Sub

    Private Function Indexed() As Boolean
        ' Each phase's status column holds 1 once that phase has ended, so a sum of 4 means all
        ' four have; a missing status row counts as 0. Waits up to 120 s.
        Return IndexerRun.WaitFor(Function() CLng(If(run.Scalar("select FolderScanStatus+FileScanStatus+ComputeNTFSStatus+ComputeHashStatus from IndexerStatus"), 0)) = 4, 120)
    End Function

    <Fact>
    Public Sub D1_IndexesEveryFileWithSizeDateAndMD5_AllPhasesEnd()
        Assert.True(Indexed(), "the four indexer phases did not all end")
        ' Three files: the two photos and the report, with nothing found through the link.
        Assert.Equal(3L, CLng(run.Scalar("select count(*) from IndexerFiles")))
        For Each f As String In New String() {"Docs/Photo.JPG", "Docs/Sub/photo-copy.jpg", "Report.doc"}
            Assert.Equal(New FileInfo(run.Drive & "/" & f).Length & "|" & IndexerRun.MD5Of(run.Drive & "/" & f), run.Row(f))
        Next
        Dim modDate As Date = CDate(run.Scalar("select ModDate from IndexerFiles where FileName='Report.doc'"))
        ' The stored date may differ from the file's write time by up to one second.
        Assert.Equal(File.GetLastWriteTime(run.Drive & "/Report.doc"), modDate, TimeSpan.FromSeconds(1))
        ' The two photo names share one hash.
        Assert.Equal(1L, CLng(run.Scalar("select count(distinct Hash) from IndexerFiles where FileName like '%photo%'")))
        ' Every row has NTFSIndex 0, none null.
        Assert.Equal(0L, CLng(run.Scalar("select count(*) from IndexerFiles where NTFSIndex is null or NTFSIndex<>0")))
    End Sub

    <Fact>
    Public Sub D2_WatchersFollowCreateChangeRenameDelete()
        Assert.True(Indexed())
        File.WriteAllText(run.Drive & "/Docs/new.doc", "new")
        ' "new" is 3 bytes; after appending " text" the file is 8, so each size names the state
        ' the row must reach.
        Assert.True(IndexerRun.WaitFor(Function() run.Row("Docs/new.doc") = "3|" & IndexerRun.MD5Of(run.Drive & "/Docs/new.doc"), 30), "created")
        File.AppendAllText(run.Drive & "/Docs/new.doc", " text")
        Assert.True(IndexerRun.WaitFor(Function() run.Row("Docs/new.doc") = "8|" & IndexerRun.MD5Of(run.Drive & "/Docs/new.doc"), 30), "changed")
        File.Move(run.Drive & "/Docs/new.doc", run.Drive & "/Docs/renamed.doc")
        ' A rename must remove the old row and add one under the new name.
        Assert.True(IndexerRun.WaitFor(Function() run.Row("Docs/new.doc") Is Nothing AndAlso run.Row("Docs/renamed.doc") IsNot Nothing, 30), "renamed")
        File.Delete(run.Drive & "/Docs/renamed.doc")
        Assert.True(IndexerRun.WaitFor(Function() run.Row("Docs/renamed.doc") Is Nothing, 30), "deleted")
    End Sub
End Class

''' <summary>
''' D8's Save space through the program's handler while the indexer's watchers run: the test
''' driver does it in its own namespace, on the drive's two equal photos and five more pairs.
''' </summary>
Public Class SaveSpaceTests

    <Fact>
    Public Sub D8_SaveSpaceLinksEachMarkedCopy_ItsIndexRowAndHashStay()
        Using run As New IndexerRun("DalriZoDriver.exe", "savespace")
            ' pairs(0) is the fixture's two photos; the loop adds pairs 1 to 5 and fills pairs(i),
            ' each file of a pair holding "copy i".
            Dim pairs As New List(Of String()) From {New String() {"Docs/Photo.JPG", "Docs/Sub/photo-copy.jpg"}}
            For i As Integer = 1 To 5
                pairs.Add(New String() {"Docs/dup" & i & ".doc", "Docs/Sub/dup" & i & ".doc"})
                ' Written after the program has started, so its watchers have to notice them.
                For Each f As String In pairs(i)
                    File.WriteAllText(run.Drive & "/" & f, "copy " & i)
                Next
            Next
            ' A Unix link count of 2 on both files of a pair means Save space replaced one with a
            ' hard link to the other.
            Dim links As Func(Of String, Integer) = Function(f) New Mono.Unix.UnixFileInfo(run.Drive & "/" & f).LinkCount
            Assert.True(IndexerRun.WaitFor(Function() pairs.All(Function(p) links(p(0)) = 2 AndAlso links(p(1)) = 2), 120), "Save space did not link each pair")
            Dim expected As Func(Of String, String) = Function(f) New FileInfo(run.Drive & "/" & f).Length & "|" & IndexerRun.MD5Of(run.Drive & "/" & f)
            Dim files As IEnumerable(Of String) = pairs.SelectMany(Function(p) p)
            ' WaitFor returns true as soon as any file's row differs from its size and hash, so
            ' Assert.False requires them to stay equal for the whole 10 s.
            Assert.False(IndexerRun.WaitFor(Function() files.Any(Function(f) run.Row(f) <> expected(f)), 10), "a linked file lost its index row or hash")
        End Using
    End Sub
End Class

''' <summary>D3 (the tray item) and the rules of the index writes, in this process.</summary>
Public Class IndexerPauseTests

    Public Sub New()
        TestDatabase.Prepare()
    End Sub

    ''' <summary>
    ''' Spins on DoEvents without sleeping, so the UI thread keeps handling messages while the
    ''' worker runs.
    ''' </summary>
    Private Shared Function Pump(ByVal cond As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not cond() AndAlso Now < until
            Application.DoEvents()
        End While
        Return cond()
    End Function

    <Fact>
    Public Sub D3_TrayIndexerItemPausesAndResumesTheWorker()
        OnUI(Sub()
                 ' One file waits for its hash; the hash phase then pauses 10 s after its batch.
                 Dim db As New IndexerDB(False)
                 Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))).FullName
                 File.WriteAllText(Path.Combine(folder, "a.doc"), "a")
                 ' One folder and one file row are set up with every phase ended except hashing,
                 ' so the worker has exactly this file to hash.
                 db.AddIndexerFolderDirect(folder)
                 db.AddIndexerFile("a.doc", CLng(Query(db, "select FolderID from IndexerFolders where FolderPath=@p0", folder)), 1, Now)
                 db.UpdateIndexerFiles()
                 db.ExecuteQuery("update IndexerStatus set FolderScanStatus=1, FileScanStatus=1, ComputeNTFSStatus=1, ComputeHashStatus=0")
                 Using f As New MainForm
                     ' Its one-time download-manager offer would wait for an answer in the middle of the test.
                     f.CheckDefaultDownloadTimer.Enabled = False
                     f.Show()
                     Assert.True(Pump(Function() f.UpdateTimer.Enabled, 20))
                     ' Startup turns UpdateTimer on; it is switched off as soon as it is on, and
                     ' any guide dialogs are disposed so none stays open during the test.
                     f.UpdateTimer.Enabled = False
                     For Each guide As DlgGuidSetting In Application.OpenForms.OfType(Of DlgGuidSetting)().ToList()
                         guide.Dispose()
                     Next
                     ' The first click starts the worker; the second must pause it without
                     ' finishing, and the third resumes it until the index is complete.
                     f.DalriZoIndexerToolStripMenuItem.PerformClick()
                     Assert.True(f.BgWorkerIndexer.IsBusy)
                     Assert.True(Pump(Function() f.gIndexer.mIndexerStatus = IndexerEngine.enumIndexerStatus.stRunning, 10))
                     f.DalriZoIndexerToolStripMenuItem.PerformClick()
                     Assert.True(Pump(Function() Not f.BgWorkerIndexer.IsBusy, 30), "the worker did not pause")
                     Assert.Equal(IndexerEngine.enumIndexerStatus.stPausing, f.gIndexer.mIndexerStatus)
                     Assert.False(f.mIndexerCompleted)

                     f.DalriZoIndexerToolStripMenuItem.PerformClick()
                     Assert.True(f.BgWorkerIndexer.IsBusy)
                     Assert.True(Pump(Function() Not f.BgWorkerIndexer.IsBusy, 30))
                     Assert.True(f.mIndexerCompleted)
                     ' The fixed value is the hash the worker must store for the one-byte file
                     ' a.doc.
                     Assert.Equal("0cc175b9c0f1b6a831c399e269772661", Query(db, "select Hash from IndexerFiles f join IndexerFolders fo on f.FolderID=fo.FolderID where fo.FolderPath=@p0", folder))
                 End Using
                 ' Rows are removed by folder path, then the folder itself, so the shared test
                 ' database keeps only its own rows.
                 Query(db, "delete from IndexerFiles where FolderID in (select FolderID from IndexerFolders where FolderPath=@p0)", folder)
                 Query(db, "delete from IndexerFolders where FolderPath=@p0", folder)
                 Directory.Delete(folder, True)
             End Sub)
    End Sub

    <Fact>
    Public Sub IndexWrites_FolderIdOfNewFolder_BufferedRowsSentOnce_ZeroIdsEndFileIdPhase()
        Dim db As New IndexerDB(False)
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Dim name As String = Guid.NewGuid.ToString("N")
        ' A folder whose path has this one as a prefix; the join below must still give the new
        ' folder, not this one.
        db.AddIndexerFolderDirect(folder & "-other")
        ' The file's folder is not in the index yet; the write must add it and use its new
        ' FolderID.
        db.AddIndexerFileHashDirect(Path.Combine(folder, name & ".a"), 1, Now, "h")
        Assert.Equal(folder, Query(db, "select fo.FolderPath from IndexerFiles f join IndexerFolders fo on f.FolderID=fo.FolderID where f.FileName=@p0", name & ".a"))

        Dim folderId As Long = CLng(Query(db, "select FolderID from IndexerFolders where FolderPath=@p0", folder))
        db.AddIndexerFile(name & ".b", folderId, 2, Now)
        ' Called twice on one buffered row; the count of 1 shows the buffer is sent once and then
        ' emptied.
        db.UpdateIndexerFiles()
        db.UpdateIndexerFiles()
        Dim fileId As Long = CLng(Query(db, "select max(FileID) from IndexerFiles where FileName=@p0", name & ".b"))
        Assert.Equal(1L, CLng(Query(db, "select count(*) from IndexerFiles where FileName=@p0", name & ".b")))

        ' All-zero ids for the file, once flushed, must take it off the list
        ' GetThousandIndexerFiles returns.
        db.UpdateIndexerNTFSIndex(fileId, 0, 0, 0, 0, 0)
        db.UpdateIndexerNTFSIndexes()
        Assert.DoesNotContain(fileId, db.GetThousandIndexerFiles().Rows.Cast(Of DataRow).Select(Function(r) CLng(r("FileID"))))
        ' The patterns match only rows with this test's random names; the folder pattern also
        ' covers the "-other" folder.
        Query(db, "delete from IndexerFiles where FileName like @p0", name & "%")
        Query(db, "delete from IndexerFolders where FolderPath like @p0", folder & "%")
    End Sub

    <Fact>
    Public Sub HardLinkReplace_LinksTargetToSource_KeepsTargetWhenLinkingFails()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))).FullName
        Dim a As String = Path.Combine(dir, "a.doc"), b As String = Path.Combine(dir, "b.doc")
        File.WriteAllText(a, "same")
        File.WriteAllText(b, "same")
        ' After replacing b, appending to a shows up in b, so b is now a hard link to a.
        NTFSFileHelper.HardLinkReplace(a, b)
        File.AppendAllText(a, "!")
        Assert.Equal("same!", File.ReadAllText(b))

        ' With a missing source, the call must throw an IOException, leave b's content as it was,
        ' and leave no extra file in the folder, so the count stays at 2.
        Assert.ThrowsAny(Of IOException)(Sub() NTFSFileHelper.HardLinkReplace(Path.Combine(dir, "missing.doc"), b))
        Assert.Equal("same!", File.ReadAllText(b))
        Assert.Equal(2, Directory.GetFiles(dir).Length)
        Directory.Delete(dir, True)
    End Sub
End Class
