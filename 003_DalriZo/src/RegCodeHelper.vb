''' <summary>
''' Shared shortcut to the licence of this copy (see CRegCode).
''' </summary>
Public Class RegCodeHelper

    Public Shared Function isRegistered() As Boolean
        Return New CRegCode().isRegistered()
    End Function
End Class
