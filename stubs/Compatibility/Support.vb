' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not to
' be had here: only the two members that 002 calls, in the namespace and module they name.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support

        ''' <summary>Twips (1/1440 inch) per screen pixel across, from the screen's DPI: 15 at 96 DPI.</summary>
        Public Function TwipsPerPixelX() As Single
            Using screenGraphics As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return 1440 / screenGraphics.DpiX
            End Using
        End Function

        ''' <summary>Formats a value by a format string, handing on to Visual Basic's own Format.</summary>
        Public Function Format(ByVal expression As Object, Optional ByVal style As String = "") As String
            Return Strings.Format(expression, style)
        End Function

    End Module
End Namespace
