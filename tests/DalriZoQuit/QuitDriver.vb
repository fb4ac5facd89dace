Imports System.Reflection
Imports DalriZo

''' <summary>
''' DalriZoQuit.exe quit|exit [session file]: opens the main window, marks the results unsaved when
''' a session file is given (saving goes there), chooses Quit (menu) or Exit (tray) and answers
''' Yes to every question and Later to the reminder. Prints each dialog it met; the program's own
''' exit ends it with 0, falling through ends it with 3.
''' </summary>
Module QuitDriver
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
        updateTimer.Enabled = False
        If args.Length > 1 Then
            MainLib.gSearchDB.IsDirty = True
            GetType(MainForm).GetField("SavePath", Hidden).SetValue(f, args(1))
        End If
        Dim answering As New Timer With {.Interval = 200}
        AddHandler answering.Tick, Sub() Answer(f)
        answering.Start()
        Dim item As ToolStripMenuItem = GetType(MainForm).GetProperty(If(args(0) = "exit", "ExitToolStripMenuItem", "QuitToolStripMenuItem"), Hidden).GetValue(f)
        item.PerformClick()
        Environment.Exit(3)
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
