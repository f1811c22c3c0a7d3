' Stand-in for System.Diagnostics.Process.Start(fileName), the shell's "open" of a document.
' Debian's Mono 6.8 fails it with "Access denied" before it reaches xdg-open (Mono issue 17204,
' fixed in Mono 6.12), so the document is handed to xdg-open here, its path written with "/".
Namespace Global.System.Diagnostics

    Public Class Process

        Public Shared Sub Start(fileName As String)
            Shell("xdg-open """ & fileName.Replace("\", "/") & """", AppWinStyle.NormalFocus)
        End Sub

    End Class

End Namespace
