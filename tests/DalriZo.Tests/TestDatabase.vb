Imports System.Data.SqlServerCe
Imports DalriZo

''' <summary>
''' The test host is not DalriZo.exe: Application.StartupPath is the host's folder, where the
''' program would find its template, and IndexerDB names its data folder after the host, while the
''' download side names the vendor's. The template shipped beside the tests is put in both, as the
''' program's first start puts it in its one data folder.
''' </summary>
Module TestDatabase

    Private mUI As Control

    ''' <summary>
    ''' One UI thread for the tests that keeps its message loop running, started before a test makes a
    ''' form: Mono sends every Windows Forms post of the process (a background worker's completion) to
    ''' the thread that made the first control, and xunit may run the next test on another thread.
    ''' </summary>
    Function UI() As Control
        If mUI Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            Dim t As New Threading.Thread(Sub()
                                              mUI = New Control
                                              mUI.CreateControl()
                                              ready.Set()
                                              Application.Run()
                                          End Sub)
            t.IsBackground = True
            t.SetApartmentState(Threading.ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        End If
        Return mUI
    End Function

    ''' <summary>
    ''' Runs a test's forms on that UI thread, so that they and the completions posted to it live on
    ''' one thread, as in the program (Mono's X11 driver crashes when two threads make and paint
    ''' windows at once); a failure is thrown again on the test's thread.
    ''' </summary>
    Sub OnUI(ByVal body As Action)
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        UI.Invoke(New MethodInvoker(Sub()
                                         Try
                                             body()
                                         Catch ex As Exception
                                             failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                         End Try
                                     End Sub))
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Sub Prepare(Optional ByVal overwrite As Boolean = False)
        UI()
        Dim vendorFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Reasonable Software House Ltd", "DalriZo 2011")
        For Each folder As String In {SearchDB.GetDBPath(), vendorFolder}
            Dim data As String = Path.Combine(folder, SearchDB.GetDBName())
            If overwrite OrElse Not File.Exists(data) Then
                Directory.CreateDirectory(folder)
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, SearchDB.GetDBName()), data, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first column of the first row of test SQL whose values are passed as @p0, @p1, ...
    ''' </summary>
    Function Query(ByVal db As IndexerDB, ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using con As SqlCeConnection = db.ConnectObj(), cmd As New SqlCeCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function
End Module
