' Stand-in for Process.Start(fileName), built into NordaTia where the WebView2 stand-in is used: Mono on Linux cannot
' shell-open a file or folder, so the path goes to xdg-open, which opens it with the desktop's opener. It returns at
' once and does not wait for xdg-open. Every other member of Process is the framework's.
Friend Class Process
    Inherits System.Diagnostics.Process

    Overloads Shared Function Start(fileName As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start(New ProcessStartInfo("xdg-open", """" & fileName.Replace("\", "/") & """") With {.UseShellExecute = False})
    End Function

End Class
