''' <summary>
''' Holds one file's details in public fields, whose strings start as empty rather than Nothing.
''' </summary>
Public Class CFileInfo
    Public Name As String = ""
    Public Hash As String = ""
    Public Size As Long = 0
    Public lastModDate As Date = Nothing
    Public exceptionString As String = ""
End Class
