Imports System.Reflection
Imports DalriZo

' The program's vendor and product, so the driver's data folder is DalriZo's own.
<Assembly: AssemblyCompany("Reasonable Software House Ltd")>
<Assembly: AssemblyProduct("DalriZo 2011")>

''' <summary>
''' DalriZoDriver.exe quit|exit [session file]: opens the main window, marks the results unsaved when
''' a session file is given (saving goes there), chooses Quit (menu) or Exit (tray) and answers
''' Yes to every question and Later to the reminder. Prints each dialog it met; the program's own
''' exit ends it with 0, falling through ends it with 3.
''' DalriZoDriver.exe savespace: lets the indexer finish (its watchers keep running), searches the
''' whole index, marks the unmarked groups and chooses Save space, answering Yes; it then keeps
''' running until it is ended, so the watchers see what Save space did.
''' </summary>
Module Driver
    Private ReadOnly Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    <STAThread>
    Sub Main(ByVal args() As String)
        Dim f As New MainForm
        f.Show()
        Dim updateTimer As Timer = GetType(MainForm).GetProperty("UpdateTimer", Hidden).GetValue(f)
        Dim until As Date = Now.AddSeconds(30)
        While updateTimer.Enabled = False AndAlso Now < until
            Application.DoEvents()
        End While
        Dim answering As New Timer With {.Interval = 200}
        AddHandler answering.Tick, Sub() Answer(f)
        answering.Start()
        If args(0) = "savespace" Then
            SaveSpace(f)
            Application.Run()
        End If
        updateTimer.Enabled = False
        If args.Length > 1 Then
            MainLib.gSearchDB.IsDirty = True
            GetType(MainForm).GetField("SavePath", Hidden).SetValue(f, args(1))
        End If
        Item(f, If(args(0) = "exit", "ExitToolStripMenuItem", "QuitToolStripMenuItem")).PerformClick()
        f.Dispose()
        Environment.Exit(3)
    End Sub

    Private Function Item(ByVal f As MainForm, ByVal name As String) As ToolStripMenuItem
        Return GetType(MainForm).GetProperty(name, Hidden).GetValue(f)
    End Function

    Private Sub SaveSpace(ByVal f As MainForm)
        While Not f.mIndexerCompleted
            Application.DoEvents()
        End While
        Item(f, "SearchToolStripMenuItem").PerformClick()
        Dim search As ComponentModel.BackgroundWorker = GetType(MainForm).GetProperty("BgInstantSearch", Hidden).GetValue(f)
        While search.IsBusy
            Application.DoEvents()
        End While
        Item(f, "UnmarkedGroupsToolStripMenuItem").PerformClick()
        Item(f, "SaveSpaceToolStripMenuItem").PerformClick()
    End Sub

    Private ReadOnly Answered As New List(Of Form)

    Private Sub Answer(ByVal main As Form)
        For Each d As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If d Is main OrElse Answered.Contains(d) OrElse Not d.Visible Then Continue For
            Answered.Add(d)
            Dim text As FieldInfo = d.GetType().GetField("msgbox_text", Hidden)
            Console.WriteLine(d.GetType().Name & ": " & If(text Is Nothing, d.Text, text.GetValue(d)))
            Console.Out.Flush()
            d.DialogResult = If(TypeOf d Is RegForm, DialogResult.Cancel, DialogResult.Yes)
        Next
    End Sub
End Module
