''' <summary>
''' Opens Outlook items by their EntryID through Outlook's automation object (late bound, so the
''' program needs no Outlook interop to build). Where Outlook is missing, CreateObject throws to
''' the caller.
''' </summary>
Public Class OLHelper

    Private ReadOnly mApp As Object = CreateObject("Outlook.Application")

    Public Sub OpenEmail(ByVal entryId As String)
        mApp.Session.GetItemFromID(entryId).Display()
    End Sub

    Public Sub OpenFolder(ByVal entryId As String)
        mApp.Session.GetFolderFromID(entryId).Display()
    End Sub
End Class
