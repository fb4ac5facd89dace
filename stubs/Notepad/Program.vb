' Stand-in for Windows' Notepad (%windir%\notepad.exe): shows the text of the file named on its
' command line in a window titled with the file's name, and prints the path it was given.
' notepad.exe "path of the file"
Module Program
    Sub Main(ByVal args() As String)
        Dim filePath As String = ""
        If args.Length > 0 Then filePath = args(0)
        Console.WriteLine("Notepad: " & filePath)
        Console.Out.Flush()

        Dim text As New TextBox
        text.Multiline = True
        text.ScrollBars = ScrollBars.Both
        text.WordWrap = False
        text.Dock = DockStyle.Fill
        text.Font = New Font(FontFamily.GenericMonospace, 10)
        If IO.File.Exists(filePath) Then text.Text = IO.File.ReadAllText(filePath)

        Dim window As New Form
        window.Text = IO.Path.GetFileName(filePath) & " - Notepad"
        window.Size = New Size(600, 400)
        window.Controls.Add(text)
        Application.Run(window)
    End Sub
End Module
