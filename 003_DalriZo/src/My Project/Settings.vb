Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' The edition this build ships as ("F" = free). Compiled in, not a setting, so that no
        ''' configuration file can change it; registration decides the rest.
        ''' </summary>
        Public ReadOnly Property Edition() As String
            Get
                Return "F"
            End Get
        End Property
    End Class
End Namespace
