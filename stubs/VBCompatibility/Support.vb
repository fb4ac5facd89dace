' Stands in for Microsoft.VisualBasic.Compatibility.VB6.Support: the VB6 screen measures the program uses.

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ''' <summary>Twips (1/1440 inch) per screen pixel across: 15 at 96 dots per inch.</summary>
        Public Function TwipsPerPixelX() As Single
            Dim dpi As Single = 96
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    dpi = g.DpiX
                End Using
            Catch ex As Exception
                ' No screen to ask (no display): the usual 96 dpi.
            End Try
            Return 1440 / dpi
        End Function

    End Module

End Namespace
