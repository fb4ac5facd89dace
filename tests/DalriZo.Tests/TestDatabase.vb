Imports DalriZo

''' <summary>
''' The test host is not DalriZo.exe: Application.StartupPath is the host's folder, where the
''' program would find its template, and IndexerDB names its data folder after the host, while the
''' download side names the vendor's. The template shipped beside the tests is put in both, as the
''' program's first start puts it in its one data folder.
''' </summary>
Module TestDatabase

    Sub Prepare(Optional ByVal overwrite As Boolean = False)
        Dim vendorFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Reasonable Software House Ltd", "DalriZo 2011")
        For Each folder As String In {SearchDB.GetDBPath(), vendorFolder}
            Dim data As String = Path.Combine(folder, SearchDB.GetDBName())
            If overwrite OrElse Not File.Exists(data) Then
                Directory.CreateDirectory(folder)
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, SearchDB.GetDBName()), data, True)
            End If
        Next
    End Sub
End Module
