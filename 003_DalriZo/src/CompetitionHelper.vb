''' <summary>
''' Holds no state and no behaviour beyond an empty parameterless constructor.
''' </summary>
Public Class CompetitionHelper

    Sub New()
    End Sub
End Class
