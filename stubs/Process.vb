' Stand-in for the shell start of Diagnostics.Process.Start, which Mono 6.8 cannot do for
' anything but a program file: hands the address or document to xdg-open, the desktop's
' opener, as Mono means to.
Namespace Diagnostics
    Public Class Process
        Public Shared Function Start(ByVal fileName As String) As System.Diagnostics.Process
            Return System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & fileName & """") With {.UseShellExecute = False})
        End Function
    End Class
End Namespace
